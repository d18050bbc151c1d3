Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Runtime.InteropServices


''' <summary>
''' Vertical profile of a road held as IPs, each with a symmetric parabolic curve. Levels and grades
''' come from getLevel, and edits raise affectedRange with the chainage span that may have changed.
''' </summary>
Public Class clsVCCopy
    Implements IUSClipData
    Implements IRoadSUrface

    '    'Description : Stores Vertical Curve Data
    '    'Called By   : PrjRoads
    '    '            : PrjChain
    '    '            : frmIPWizard
    '    '04-9-98     : K3581   Version 2.
    ''' <summary>
    ''' 2014-06-12    ' Revision B Rev 1   Support Estimated Grades for Assisted Design
    ''' </summary>
    ''' <remarks></remarks>
    Public dateAndTime As Date
    Private Declare Function GetTickCount Lib "kernel32" Alias "GetTickCount" () As Integer
    '01-10-98 Variables
    Private maxUndo As Integer

    Public alignmentIsClosed As Boolean

    ''' <summary>
    ''' Built by computeVcAsLines and read by computeClashes.
    ''' </summary>
    Private VCAsLines As List(Of clsVehicleShape0)
    ''' <summary>
    ''' Built by createElementList and read by intersect and plotschematic.
    ''' </summary>
    Private plotList As List(Of IprofilePlotElements)


    'Other Variables
    Private ignoreUndoSave As Boolean   'originally Static

    '03-08-98
    Public Event affectedRange(ByVal startCh As Double, ByVal endCh As Double)

    ''' <summary>
    ''' One IP. chain and level locate it, and vcLen is the full curve length centred on it. ipSaved
    ''' = 1 blocks deletion, and deleteFlag is scratch space for deleteRange.
    ''' </summary>
    Private Structure vcRec
        Dim chain As Double
        Dim level As Double
        Dim vcLen As Double
        Dim IPProtection As Integer
        Dim ipSaved As Integer
        Public deleteFlag As Integer
        Dim vcID As Integer
        '        ipSaved = 1 if so would delete using "deleteflag",
        '        VcID may be -1, 0, 1 - 5 at present

    End Structure

    ''' <summary>
    ''' One undo snapshot of the whole profile.
    ''' </summary>
    Private Structure vcUndo
        Dim vc() As vcRec
        Dim NumIp As Integer
        Dim startChain As Double
        Dim endChain As Double
    End Structure
    Private undoCount As Integer
    Private reDoCOunt As Integer
    Private undo() As vcUndo


    'some constants
    Const undefDbl As Double = -1.0E+30
    Const testDbl As Double = -1.0E+29
    Const largeNum As Double = 1.0E+30
    ''' <summary>
    ''' Tolerance the kerb routines pass to AddIP.
    ''' </summary>
    Const VCTol As Double = 0.0054321

    ''' <summary>
    ''' IPs sit in slots 1 to NumIp in ascending chainage, and slot 0 is never used.
    ''' </summary>
    Private vc() As vcRec
    Private tempCopy As vcUndo


    Private NumIp As Integer 'Number of Points that make up the vertical curve.
    Private startChain As Double
    Private endChain As Double
    ''' <summary>
    ''' CurrentIP, currentStart, currentEnd, CurrentMin, CurrentMax, the two grades and a, B, c
    ''' together cache the last stretch getLevel resolved. Setting CurrentIP to 0 forces a fresh
    ''' search. An edit to vc that leaves it nonzero lets getLevel answer from the old curve.
    ''' </summary>
    Private CurrentIP As Integer 'IP to which tstart and tend belong (-1 = none)
    Private currentStart As Double
    'start of the current p/line not part of VC
    Private currentEnd As Double
    'end of the current p/line not part of VC
    Private currentInGrade As Double    'grade into the VC (if any)
    Private currentOutGrade As Double   'grade out of the VC (if any)
    Private CurrentMin As Double
    'The begining of the VC for this IP
    Private CurrentMax As Double
    'The end of the VC for this IP
    'Parameter for the current vc
    Private B As Double
    Private a As Double
    Private c As Double

    Private debugMode As Boolean


    ''' <summary>
    ''' No range check here: an ipNo outside the array raises IndexOutOfRangeException.
    ''' </summary>
    Public Sub getIP(ByVal ipNo As Integer, ByRef chainage As Double, ByRef level As Double)
        'Returns the details of an Ip by value on the IP number
        'The other getIP overload does the original job but has 6 parameters.
        'Ignores the grade elements
        chainage = vc(ipNo).chain
        level = vc(ipNo).level
    End Sub
    Public Sub getIP(ByVal ipNo As Integer, ByRef chainage As Double, ByRef level As Double, ByRef length As Double)
        'Returns the details of an Ip by value on the IP number
        'The other getIP overload does the original job but has 6 parameters.
        'Ignores the grade elements
        chainage = vc(ipNo).chain
        level = vc(ipNo).level
        length = vc(ipNo).vcLen
    End Sub
    Public Sub getIP(ByVal ipNo As Integer, ByRef chainage As Double, ByRef level As Double, ByRef length As Double, ByRef vcID As Integer, ByVal getid As Boolean)
        'Returns the details of an Ip by value on the IP number
        'The other getIP overload does the original job but has 6 parameters.
        'Ignores the grade elements
        chainage = vc(ipNo).chain
        level = vc(ipNo).level
        length = vc(ipNo).vcLen
        vcID = vc(ipNo).vcID
    End Sub

    ''' <summary>
    ''' anything only selects this overload, and its value is never read.
    ''' </summary>
    Public Sub getIP(ByVal ipNo As Integer, ByRef g1 As Double, ByRef g2 As Double, ByRef length As Double, ByVal anything As String)
        'Just use 5 parameters - returns gradients

        Dim chainage As Double
        Dim level As Double
        Dim protect As Integer

        getIP(ipNo, chainage, level, length, protect, g1, g2)

    End Sub

    ''' <summary>
    ''' An out-of-range ipNo returns only chainage = undefDbl and leaves the other outputs
    ''' untouched. g1 is the grade from the previous IP and g2 the grade to the next, as rise over
    ''' run. Coincident chainages give 0 rather than dividing by zero. Example: IP 1 at (0, 10) and
    ''' IP 2 at (50, 11) give IP 2 a g1 of 0.02.
    ''' </summary>
    Public Sub getIP(ByRef ipNo As Integer, ByRef chainage As Double, ByRef level As Double, ByRef length As Double, ByRef protect As Integer, ByRef g1 As Double, ByRef g2 As Double)
        'Given an IP number this procedure recovers the details
        'ipNo         -to be passed in
        'chainage     -to be returned
        'level        -to be returned
        'length       -to be returned
        'protect      -to be returned
        'g1           -may be set to undef.dbl for n/a
        'g2           -"       "
        'K0749
        If ipNo < 1 Or ipNo > NumIp Then
            chainage = undefDbl
            Exit Sub
        End If

        chainage = vc(ipNo).chain
        level = vc(ipNo).level
        length = vc(ipNo).vcLen
        protect = vc(ipNo).IPProtection

        If ipNo = 1 Then
            g1 = undefDbl
        Else
            If vc(ipNo - 1).chain <> vc(ipNo).chain Then
                g1 = (vc(ipNo - 1).level - vc(ipNo).level) / (vc(ipNo - 1).chain - vc(ipNo).chain)
            Else
                g1 = 0
            End If
        End If

        If ipNo = NumIp Then
            g2 = undefDbl
        Else
            If vc(ipNo + 1).chain <> vc(ipNo).chain Then
                g2 = (vc(ipNo + 1).level - vc(ipNo).level) / (vc(ipNo + 1).chain - vc(ipNo).chain)
            Else
                g2 = 0
            End If
        End If

    End Sub

    ''' <summary>
    ''' Adds an IP in chainage order, and every refusal returns before anything changes. A tolerance
    ''' below 1 mm is raised to 1 mm. An IP added beyond either end keeps its full length. One added
    ''' between IPs may be shortened, with ActualLength reporting it. Each success raises
    ''' affectedRange and records an undo snapshot.
    ''' </summary>
    Public Sub AddIP(ByRef chainage As Double, ByRef level As Double, ByRef length As Double, ByRef protect As Integer, ByRef ActualLength As Double, ByRef dTolerance As Double, ByRef bError As Boolean)
        'On entry  dTolerance = -Ve no Tol
        '          Tolerence state
        'On exit bError = True in case the ip encroaches on an existing one
        'The actual length is sent back to the calling routine if it has been
        'adjusted to avoid encroachment. ActualLength will be -1 if the length
        'has not been changed. The calling routine should respond
        'This routine changed K0058
        Dim dDiff As Double
        Dim dEndOfVc As Double
        Dim bInserted As Boolean
        Dim dTolUsed As Double
        Dim iInsert As Integer
        Dim iLoop As Integer
        Dim iIndexTemp As Integer

        bError = False
        dTolUsed = dTolerance
        If dTolerance < 0.001 Then dTolUsed = 0.001
        ActualLength = -1.0# 'default value
        'K0504 Special case if no ips in the vc
        If NumIp = 0 Then
            ' Slot 0 of vc is never used, so the first IP goes to slot 1. addUndo skips states
            ' with fewer than two IPs, so no snapshot is stored here.
            NumIp = 1
            ReDim Preserve vc(NumIp)
            vc(NumIp).chain = chainage
            vc(NumIp).level = level
            vc(NumIp).vcLen = length
            vc(NumIp).IPProtection = protect
            endChain = chainage
            startChain = chainage
            changed(NumIp)
            addUndo()
            Exit Sub
        End If
        'Check if IP added after the last one
        If chainage > endChain + dTolUsed Then
            NumIp = NumIp + 1
            CurrentIP = 0
            ReDim Preserve vc(NumIp)
            vc(NumIp).chain = chainage
            vc(NumIp).level = level
            vc(NumIp).vcLen = length
            vc(NumIp).IPProtection = protect
            endChain = chainage
            changed(NumIp)
            addUndo()
            Exit Sub
        End If
        'Check if IP added before the first one
        If chainage < startChain - dTolUsed Then
            NumIp = NumIp + 1
            CurrentIP = 0
            ReDim Preserve vc(NumIp)
            ' Shifts every IP up one slot to free index 1.
            For iInsert = NumIp To 2 Step -1
                vc(iInsert) = vc(iInsert - 1)
            Next iInsert
            vc(1).chain = chainage
            vc(1).level = level
            vc(1).vcLen = length
            vc(1).IPProtection = protect

            changed(1)
            startChain = chainage
            addUndo()
            Exit Sub
        End If
        'Begin Sub ControlPoint status here ... additional code to compare user entered length with Maximum allowed length
        If NumIp = 1 Then
            If Math.Abs(vc(1).chain - chainage) < dTolUsed Then
                bError = True
                Exit Sub
            End If
        End If
        'Checks that there are no existing points closer than the tolerance value
        'NumIp > 1
        For iLoop = 1 To NumIp - 1
            If Math.Abs(vc(iLoop).chain - chainage) <= dTolUsed Then
                bError = True  'IPs too close
                Exit Sub
            End If
            If Math.Abs(vc(iLoop + 1).chain - chainage) <= dTolUsed Then
                bError = True  'IPs too close
                Exit Sub
            End If
            If chainage > vc(iLoop).chain And chainage < vc(iLoop + 1).chain Then
                bInserted = True  'A chainage has been found that fits between two points
                iInsert = iLoop + 1   'New "inserted" IP to be placed at this index
                Exit For  'points found
            End If
        Next iLoop

        ' The new IP must fall outside both neighbouring curves, before the start of the next IP's
        ' curve and after the end of the previous one. iInsert is the index the new IP will take.
        If chainage < vc(iInsert).chain - vc(iInsert).vcLen * 0.5 Then
            'OK, not within the lengths of the vc at an ip
        Else
            bError = True
            Exit Sub
        End If

        If chainage > +vc(iInsert - 1).chain + vc(iInsert - 1).vcLen * 0.5 Then
            'OK, not within the lengths of the vc at the previous ip
        Else
            bError = True
            Exit Sub
        End If

        NumIp = NumIp + 1
        CurrentIP = 0
        ReDim Preserve vc(NumIp)
        For iIndexTemp = NumIp To iInsert Step -1
            vc(iIndexTemp) = vc(iIndexTemp - 1)
        Next iIndexTemp
        vc(iInsert).vcLen = length
        vc(iInsert).chain = chainage
        vc(iInsert).level = level
        vc(iInsert).IPProtection = protect

        'To avoid overlaps ...
        'Check if the preceding and subsequent vc lengths need altering
        If iInsert > 1 Then
            dEndOfVc = vc(iInsert - 1).chain + vc(iInsert - 1).vcLen * 0.5
            If dEndOfVc + length * 0.5 > chainage Then
                'We need to change the length of the vc and possibly its position
                vc(iInsert).vcLen = (chainage - dEndOfVc) * 2.0
            End If
        End If
        If iInsert < NumIp Then
            dEndOfVc = vc(iInsert + 1).chain - vc(iInsert + 1).vcLen * 0.5
            If dEndOfVc - vc(iInsert).vcLen * 0.5 < chainage Then
                vc(iInsert).vcLen = Math.Abs(chainage - dEndOfVc) * 2.0
            End If
        End If


        ' ActualLength reports the trimmed length only when it differs from the request by more
        ' than 0.01 mm. Otherwise it stays -1.
        dDiff = vc(iInsert).vcLen
        If Math.Abs(dDiff - length) > 0.00001 Then   'K0504
            ActualLength = dDiff
        End If
        If chainage < startChain Then
            startChain = chainage
        End If
        If chainage > endChain Then
            endChain = chainage
        End If
        addUndo()
        changed(iInsert)
    End Sub

    ''' <summary>
    ''' Deletes the IP nearest the chainage. The delete is refused when two or fewer IPs remain or
    ''' when the nearest IP has ipSaved = 1. No undo snapshot is taken.
    ''' </summary>
    Public Sub DeleteIP(ByRef chainage As Double, ByRef bError As Boolean)   'good
        'Deletes the IP at a given chainage if possible.
        'Must somehow advise the calling procedure of a problem
        'with at least two points being necessary.
        'Change #1154       3-6-98
        'Change             17-7-98   K3379.K3387.K3809
        'Sub tested & Compiles  5-3-96
        'V4.0 changes:       18-10-97
        Dim InPos As Integer
        Dim nearestIPNo As Integer
        Dim iIATemp As Integer
        Dim i As Integer
        bError = False
        If NumIp <= 2 Then bError = True : Exit Sub
        findNearest(chainage, nearestIPNo, InPos, bError)
        'Return value could be used to trap a nearness but we want to
        'know if the nearest is not acceptable i.e. a protected IP
        'Cannot delete if the nearest IP is protected
        If vc(nearestIPNo).ipSaved = 1 Then
            bError = True
            Exit Sub
        End If
        If nearestIPNo = NumIp Then
            'im deleting the last IP
            changed(NumIp)
            NumIp = NumIp - 1
            CurrentIP = 0
            ReDim Preserve vc(NumIp)
            endChain = vc(NumIp).chain
        Else
            'ok, its somewhere within the vertical curve
            changed(nearestIPNo)
            For iIATemp = nearestIPNo To NumIp - 1
                vc(iIATemp) = vc(iIATemp + 1)
            Next iIATemp
            NumIp = NumIp - 1
            CurrentIP = 0   'K3809
            If NumIp >= 1 Then
                ReDim Preserve vc(NumIp)
            Else
                'All IPs have been deleted.
                Erase vc
            End If
            startChain = vc(1).chain
        End If
    End Sub

    ''' <summary>
    ''' Chainages before the first IP or after the last snap to that end IP. Ties go to the lower IP
    ''' number, because only a strictly smaller distance replaces the best so far.
    ''' </summary>
    Public Sub findNearest(ByRef chainage As Double, _
    ByRef ipNo As Integer, ByRef protect As Integer, ByRef bError As Boolean)
        'Finds the IP closest to a given chainage
        'Returns the closest IP number
        'No    -the IP number
        'K3657 Changed to find the nearest for a vc with only one point.
        If NumIp = 0 Then
            ipNo = 0
            bError = True
            Exit Sub
        Else
            bError = False
        End If

        If chainage < startChain Then
            ipNo = 1
            protect = vc(ipNo).IPProtection
            Exit Sub
        End If

        If chainage > endChain Then
            ipNo = NumIp
            protect = vc(ipNo).IPProtection
            Exit Sub
        End If

        'if the IP is within the VC:
        Dim i As Integer
        Dim nearestIpsofar As Integer
        Dim dist As Double
        Dim leastDistSoFar As Double
        nearestIpsofar = 0
        leastDistSoFar = largeNum
        For i = 1 To NumIp
            dist = Math.Abs(vc(i).chain - chainage)
            If dist < leastDistSoFar Then
                leastDistSoFar = dist
                nearestIpsofar = i
            End If
        Next i
        ipNo = nearestIpsofar
        protect = vc(ipNo).IPProtection

    End Sub

    ''' <summary>
    ''' Exact-match lookup within 0.2 mm. It scans to the array's upper bound, not to NumIp.
    ''' </summary>
    Private Function findIPbyCh(ByVal chainage As Double, ByRef position As Integer) As Boolean
        Dim i As Integer
        Dim u As Integer
        u = UBound(vc)
        For i = 1 To u
            If Math.Abs(chainage - vc(i).chain) < 0.2 / 1000 Then
                position = i
                Return True  'Found chainage in Vc
            End If
        Next
        Return False   'Could not find VC at here
    End Function


    ''' <summary>
    ''' Raises affectedRange from the start of the previous IP's curve to the end of the next IP's
    ''' curve, the span whose levels can move when this IP changes. It reads vc, so callers that
    ''' remove an IP call it before the removal. Example with IPs at 0, 100 (length 40), 200 (length
    ''' 60) and 300: changed(3) gives 80 to 300 and changed(2) gives 0 to 230.
    ''' </summary>
    Public Sub changed(ByVal IpNo As Integer)
        '09-08-98 K1316 changed to raise an event with the changed values

        'Raises an event to inform the calling procedure that things have changed.
        'K1154 3-6-98
        'Designed to be used after any amendment of the VC or addition or deletion of
        'its members. For instance is an ip is changed or added. This should advise its
        'neighbouring points too by specifying that two ips are likely to be affected.
        Dim K As Integer
        Dim start As Double, endd As Double
        If IpNo <= 2 Then
            start = vc(1).chain
        Else
            K = IpNo - 1
            start = vc(K).chain - vc(K).vcLen * 0.5
        End If
        K = IpNo + 1
        ' When the next IP is the last one, the range ends at the last IP, since its curve length
        ' is never used.
        If K < NumIp Then
            endd = vc(K).chain + vc(K).vcLen * 0.5
        Else
            endd = vc(NumIp).chain
        End If
        RaiseEvent affectedRange(start, endd)
    End Sub


    ''' <summary>
    ''' Sets an IP level, marks it protection 3 and raises affectedRange. No undo snapshot is taken.
    ''' </summary>
    Public Sub ChangeHeight(ByRef ipNo As Integer, ByRef height As Double, ByRef bError As Boolean)
        '16-2-98 K2591 final bug as encounted working on proj102
        'changes to assert IPprotection = 3 after changing the VC level

        bError = False
        If ipNo < 1 Or ipNo > NumIp Then  'K0749
            bError = True
            Exit Sub
        End If
        vc(ipNo).level = height
        vc(ipNo).IPProtection = 3
        CurrentIP = 0 'make IP_1 defunct

        changed(ipNo)
        'K2591 17-2-98

        If alignmentIsClosed Then
            If ipNo = 1 Then
                vc(NumIp).level = vc(1).level
                changed(NumIp)  'K5380          30-4-99
            ElseIf ipNo = NumIp Then
                vc(1).level = vc(NumIp).level
                changed(1)  'K5380          30-4-99
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets a curve length, shortened if needed to stay 1.4 mm clear of both neighbouring curves.
    ''' newLength returns the length used when it differs from the request by more than 0.1 mm,
    ''' otherwise -1. Example: a previous IP at 100 with length 40 ends at 120. For an IP at 150 the
    ''' room is (150 - 120) * 2 = 60, so a request of 80 becomes 59.9986.
    ''' </summary>
    Public Sub ChangeLength(ByRef ipNo As Integer, ByRef length As Double, ByRef newLength As Double, ByRef bError As Boolean)
        'This chanegs the length of an IP If necessary
        'on entry    newLength = -1.0#
        '            Its recorded as the actual length found or -1 if no
        '            changes where necessary.
        Dim Length_1 As Double
        Dim Chain_1 As Double
        Dim start As Double
        Dim ending As Double
        Dim length1 As Double

        bError = True   'just now its an error (but thats resolved later
        Length_1 = length
        newLength = -1.0#
        If ipNo < 1 Or ipNo > NumIp Then Exit Sub
        Chain_1 = vc(ipNo).chain
        start = Chain_1 - length * 0.5
        ending = Chain_1 + length * 0.5
        'Check if it overlaps the previous vc
        length1 = undefDbl
        ' For IP 1 the bound starts at undefDbl, and for the last IP at largeNum, so end IPs are
        ' never shortened.
        If ipNo > 1 Then
            length1 = vc(ipNo - 1).chain + vc(ipNo - 1).vcLen * 0.5
        End If
        newLength = (vc(ipNo).chain - length1) * 2.0
        If Length_1 > newLength Then Length_1 = newLength - 0.0014
        length1 = largeNum
        If ipNo < NumIp Then
            length1 = vc(ipNo + 1).chain - vc(ipNo + 1).vcLen * 0.5
        End If
        newLength = (length1 - vc(ipNo).chain) * 2.0
        If Length_1 > newLength Then Length_1 = newLength - 0.0014   'newLength
        vc(ipNo).vcLen = Length_1
        ' Protection 3 marks an IP edited here, and ChangeHeight and MoveIP set the same value.
        ' AddToAllIPs treats 3 like 0.
        vc(ipNo).IPProtection = 3
        CurrentIP = 0
        If Math.Abs(Length_1 - length) > 0.0001 Then
            newLength = Length_1
        Else
            newLength = -1.0#
        End If
        bError = False
        changed(ipNo)

    End Sub

    ''' <summary>
    ''' Moves an IP only if its curve, at the new chainage, stays more than 1 mm clear of both
    ''' neighbouring curves, which also keeps IPs in chainage order. Example: a previous IP at 100
    ''' with length 40 ends at 120, so an IP of length 20 can move no lower than 130.001. bError
    ''' stays True when the move is refused.
    ''' </summary>
    Public Sub MoveIP(ByRef ipNo As Integer, ByRef newPos As Double, ByRef newLevel As Double, _
                      ByRef bError As Boolean)
        Dim length1 As Double
        Dim start1 As Double, end1 As Double
        Dim start2 As Double, end2 As Double
        'Change #483 27-10-97 K3567
        'Change #1339, 1347
        bError = True
        If ipNo < 1 Or ipNo > NumIp Then Exit Sub
        start1 = undefDbl
        'Check against the previous vc.
        If ipNo > 1 Then
            start1 = vc(ipNo - 1).chain + vc(ipNo - 1).vcLen * 0.5
        End If

        end1 = newPos - vc(ipNo).vcLen * 0.5
        If end1 - 0.001 < start1 Then
            Exit Sub
        End If

        'Check against the next vc.
        length1 = largeNum
        If ipNo < NumIp Then
            length1 = vc(ipNo + 1).chain - vc(ipNo + 1).vcLen * 0.5
        End If
        start2 = newPos + vc(ipNo).vcLen * 0.5
        If start2 + 0.001 > length1 Then
            Exit Sub
        End If

        'Must now change Ip
        vc(ipNo).chain = newPos
        vc(ipNo).IPProtection = 3
        ' A newLevel of 1,000,000 or more keeps the current level, so a caller can move the
        ' chainage only.
        If newLevel < 1000000.0# Then vc(ipNo).level = newLevel
        startChain = vc(1).chain
        endChain = vc(NumIp).chain

        CurrentIP = 0
        bError = False
        changed(ipNo)

        ' On a closed alignment the first and last IP levels are kept equal.
        If alignmentIsClosed Then
            If ipNo = 1 Then
                vc(NumIp).level = vc(1).level
                changed(NumIp)  'K5380          30-4-99
            ElseIf ipNo = NumIp Then
                vc(1).level = vc(NumIp).level
                changed(1)  'K5380          30-4-99
            End If
        End If
    End Sub

    ''' <summary>
    ''' Resets counters, undo state and cache limits. vc stays unallocated until the first IP is
    ''' added.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
        'Initialise some variables
        ' We set the numIp procerty to 0 but do not erase the array in case the class has been
        'destroyed and reset for re-use.

        NumIp = 0
        CurrentIP = 0
        undoCount = 0
        reDoCOunt = 0

        maxUndo = 20
        currentStart = largeNum
        currentEnd = undefDbl
        ReDim undo(0)

    End Sub

    Public Sub New()
        Class_Initialize_Renamed()
    End Sub
    ''' <summary>
    ''' Only IPs with a curve of 10 mm or less are tested. The result is True when such an IP lies
    ''' within 10 mm of where a neighbour's curve starts or ends.
    ''' </summary>
    Public Function IpIsOnAnotherCurve(ByVal ipno As Integer) As Boolean
        'Returns true if the IP is either on another curve or
        'is very close to another curve
        Dim ch As Double, ch1 As Double
        If vc(ipno).vcLen > 0.01 Then Return False
        ch = vc(ipno).chain
        'Check against the previous IP
        If ipno > 1 Then
            ch1 = vc(ipno - 1).chain + vc(ipno - 1).vcLen * 0.5
            If Math.Abs(ch - ch1) < 0.01 Then Return True
        End If
        'Check against the next IP
        If ipno < getNumIps Then   'K5179         15-3-99
            ch1 = vc(ipno + 1).chain - vc(ipno + 1).vcLen * 0.5
            If Math.Abs(ch - ch1) < 0.01 Then Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returned as Object, so comparisons against it are late bound under Option Strict Off.
    ''' </summary>
    Public ReadOnly Property getNumIps() As Object
        Get
            Return NumIp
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

    ''Ignore grade and various references
    Public Function getLevel(ByVal chainage As Double, ByRef level As Double) As Boolean
        'Returns true if ok
        Dim grade As Double, ipNo As Integer, IPcType As Integer, bError As Boolean
        getLevel(chainage, level, grade, ipNo, IPcType, bError)
        Return Not bError
    End Function

    ''' <summary>
    ''' Returns level and grade at a chainage, with grade as rise over run, so 0.02 is 2 percent.
    ''' IPcType is 1 on a curve, 2 on a tangent or at an end IP, and 0 when there is no level. ipNo
    ''' is the IP whose stretch was used.
    ''' </summary>
    Public Sub getLevel(ByRef chainage As Double, _
        ByRef level As Double, ByRef grade As Double, _
        ByRef ipNo As Integer, ByRef IPcType As Integer, ByRef bError As Boolean)

        'K1629, K1149 3-6-98, K3173
        '@@02-04-97:  K3730 Grades params added
        'Given a chainage value feed back a level on the given
        'vertical curve. If there are no applicable levels then set the level to undef.dbl

        'New Code for Proj102     13-2-96
        'Reason: Must find more than one IP on the same curve
        Dim i As Integer, dist As Double, ref As Double
        Dim LeftChainage As Double
        'Incase of bad CH requests:
        bError = False
        If NumIp < 1 Then
            level = undefDbl
            ipNo = 0
            IPcType = 0
            bError = True
            grade = 0.0
            Exit Sub
        End If

        'Check against the start of the alignnment.
        If chainage <= vc(1).chain Then
            ' Within 1.5 mm of either end IP, the IP level itself is returned with the grade of
            ' the first or last tangent, so end points read exactly.
            If Math.Abs(chainage - vc(1).chain) < 1.5 / 1000 Then   ' 1.5mm tolerance
                level = vc(1).level
                IPcType = 2
                If NumIp >= 2 Then
                    grade = (vc(2).level - vc(1).level) / (vc(2).chain - vc(1).chain)
                Else
                    grade = 0
                End If
                ipNo = 1
                bError = False
                Exit Sub
            End If
        End If

        'Check against the end of the alignment.
        If chainage >= vc(NumIp).chain Then
            If Math.Abs(chainage - vc(NumIp).chain) < 1.5 / 1000 Then   ' 1.5mm tolerance
                level = vc(NumIp).level
                IPcType = 2
                If NumIp >= 2 Then
                    grade = (vc(NumIp).level - vc(NumIp - 1).level) / (vc(NumIp).chain - vc(NumIp - 1).chain)
                Else
                    grade = 0
                End If
                ipNo = NumIp
                bError = False
                Exit Sub
            End If
        End If


        ' Answers from the cached stretch without searching. This is only correct while vc is
        ' unchanged since the cache was filled.
        If CurrentIP <> 0 Then  'Speed up
            'It has been found before so we dont have to look for it
            If chainage >= currentStart And chainage <= currentEnd Then
                VCCalc(chainage, level, grade)
                IPcType = 1
                ipNo = CurrentIP
                Exit Sub
            End If
            If chainage >= CurrentMin And chainage <= currentStart Then
                'ipctype should be one
                IPcType = 2
                grade = currentInGrade
                ipNo = CurrentIP
                ' In-tangent levels run from the previous IP along its grade and reach this IP's
                ' level exactly at its chainage. Out-tangent levels run from this IP.
                level = vc(CurrentIP - 1).level + (chainage - vc(CurrentIP - 1).chain) * currentInGrade

                Exit Sub
            End If
            If chainage >= currentEnd And chainage <= CurrentMax Then
                IPcType = 2
                grade = currentOutGrade
                ipNo = CurrentIP
                level = vc(CurrentIP).level + (chainage - vc(CurrentIP).chain) * currentOutGrade
                Exit Sub
            End If
        End If
        'K5178
        If chainage + 0.0001 < startChain Then
            'OutSide the VC
            level = undefDbl
            grade = undefDbl
            bError = True
            ipNo = 0
            CurrentIP = 0
            IPcType = 0
            Exit Sub
        End If
        ' K5178 9-3-99
        If chainage - 0.0001 > endChain Then
            'OutSide the VC, Beyond the end
            IPcType = 0
            level = undefDbl
            grade = undefDbl
            bError = True
            ipNo = 0
            CurrentIP = 0
            Exit Sub
        End If
        'Insert K3387 & K3589 
        If NumIp <= 1 Then
            IPcType = 0
            level = undefDbl
            grade = undefDbl
            bError = True
            ipNo = 0
            CurrentIP = 0
            Exit Sub
        End If

        ' With two IPs there is no curve. The level runs straight along the single grade and the
        ' cache stays empty.
        If NumIp = 2 Then
            CurrentIP = 0
            grade = (vc(2).level - vc(1).level) / (vc(2).chain - vc(1).chain)
            level = vc(1).level + grade * (chainage - vc(1).chain)

            ipNo = 1
            IPcType = 2
            Exit Sub
        End If

        'With more than 2 points in the vc:
        CurrentIP = 0
        level = undefDbl
        ipNo = -1
        ' Each interior IP i owns the stretch from the end of the previous IP's curve to the start
        ' of the next IP's curve. The stretch starts at IP 1 and ends at the last IP, so those two
        ' curve lengths are never used. Example: IPs at 0, 100 (length 40), 200 (length 60) and
        ' 300 give IP 2 the stretch 0 to 170 and IP 3 the stretch 120 to 300. Where stretches
        ' overlap on a shared tangent the lower IP wins, and both give the same line.
        For i = 2 To NumIp - 1
            If i = 2 Then 'K5178 special case - first IP
                CurrentMin = vc(1).chain
            Else
                CurrentMin = vc(i - 1).chain + vc(i - 1).vcLen * 0.5
            End If
            If i = NumIp - 1 Then
                CurrentMax = vc(NumIp).chain

            Else
                CurrentMax = vc(i + 1).chain - vc(i + 1).vcLen * 0.5
            End If
            If chainage >= CurrentMin And chainage <= CurrentMax Then
                'The VC to an overlapping vertical curve is more difficult
                'than a single curve alone.


                CurrentIP = i
                currentStart = vc(i).chain - vc(i).vcLen * 0.5
                currentEnd = vc(i).chain + vc(i).vcLen * 0.5
                If vc(i).chain <> vc(i - 1).chain Then
                    currentInGrade = (vc(i).level - vc(i - 1).level) / (vc(i).chain - vc(i - 1).chain)
                Else
                    currentInGrade = 0.0
                End If
                If vc(i + 1).chain <> vc(i).chain Then
                    currentOutGrade = (vc(i + 1).level - vc(i).level) / (vc(i + 1).chain - vc(i).chain)
                Else
                    currentOutGrade = 0.0
                End If
                'Determine level, grade etc.
                dist = vc(i).vcLen / 2.0
                ' A zero-length IP, an angle point, would make dist zero and divide by zero in a.
                ' The 0.5 mm floor turns it into a very short curve instead.
                If dist < 0.0006 Then dist = 0.0005
                'The next few lines are exported from procedure makevc
                B = (currentInGrade + currentOutGrade) / 2.0
                ' a works out to (g2 - g1) / (4 * dist), the grade change over twice the curve
                ' length, and c puts the parabola on the out-tangent at the curve end. Example: g1
                ' = -0.02, g2 = 0.03, length 100, dist 50 gives B = 0.005, a = 0.00025 and c = IP
                ' level + 0.625. The curve then sits 0.625 above the IP at its centre and meets IP
                ' level + 1.0, the in-tangent, at 50 back.
                a = (currentOutGrade - B) / (2.0 * dist)
                ref = vc(i).level + currentOutGrade * dist
                c = ref - a * dist * dist - B * dist
                'here is the end of it
                Exit For
            End If
        Next
        ' If no stretch matched, level stays undefDbl and ipNo -1 while bError is still False.
        If CurrentIP = 0 Then
            'No vertical curve here!
            'New change:      K1710   17-6-98
            Exit Sub
        End If

        If chainage >= currentStart And chainage <= currentEnd Then
            VCCalc(chainage, level, grade)
            IPcType = 1            'on the vc
            ipNo = CurrentIP
        ElseIf chainage >= CurrentMin And chainage <= currentStart Then

            IPcType = 2
            grade = currentInGrade
            ipNo = CurrentIP
            level = vc(CurrentIP - 1).level + (chainage - vc(CurrentIP - 1).chain) * currentInGrade

            Exit Sub
        ElseIf chainage >= currentEnd And chainage <= CurrentMax Then
            IPcType = 2
            grade = currentOutGrade
            ipNo = CurrentIP
            level = vc(CurrentIP).level + (chainage - vc(CurrentIP).chain) * currentOutGrade
        End If
    End Sub

    Private Sub VCCalc(ByRef chainage As Double, ByRef level As Double, ByRef grade As Double)
        Dim dist As Double
        ' Curve coefficients are in distance from the IP chainage, not absolute chainage, so a, B
        ' and c must be the ones set for CurrentIP.
        dist = chainage - vc(CurrentIP).chain
        level = a * dist * dist + B * dist + c
        grade = 2.0# * a * dist + B
    End Sub

    ''' <summary>
    ''' Builds plot points from IP 1, samples across each interior curve, and the last IP, so
    ''' tangents appear as straight joins between them. Samples fall every 1, or every fifth of a
    ''' curve of 1 or less, never closer than 0.1. The last sample is clamped to the curve end.
    ''' </summary>
    Public Sub plotVC(ByRef profLines As clsProfilePlotOnePt1, ByVal hScale As Double)
        'Insert routine to return plot data to a profile line or so

        'K3921
        'K3393
        profLines = New clsProfilePlotOnePt1
        Dim pp As New clsProfilePlotOnePt0
        pp.chainage = vc(1).chain
        pp.level = vc(1).level
        profLines.plotPts.Add(pp)

        Dim firstChain As Double
        Dim lastChain As Double
        Dim nextChain As Double
        Dim chainlength As Double
        Dim newlevel As Double
        Dim i As Integer
        Dim chainInt As Double = 1#
        Dim finished As Boolean
        Dim rq As Integer

        For i = 2 To NumIp - 1
            firstChain = vc(i).chain - vc(i).vcLen * 0.5
            lastChain = vc(i).chain + vc(i).vcLen * 0.5
            nextChain = firstChain - chainInt

            finished = False
            chainlength = lastChain - firstChain
            If chainlength > 1.0# Then
                chainInt = 1.0#
            Else
                chainInt = chainlength / 5
                If chainInt < 0.1 Then chainInt = 0.1
            End If

            Do Until finished
                nextChain = nextChain + chainInt
                If nextChain > lastChain Then
                    nextChain = lastChain
                    finished = True
                End If

                pp = New clsProfilePlotOnePt0
                pp.chainage = nextChain
                getLevel(nextChain, pp.level)
                profLines.plotPts.Add(pp)

            Loop

        Next
        pp = New clsProfilePlotOnePt0
        pp.chainage = vc(NumIp).chain
        pp.level = vc(NumIp).level
        profLines.plotPts.Add(pp)

    End Sub

    Public Sub plotVC()

    End Sub

    ''' <summary>
    ''' Only the count and cache are reset. The array keeps its size and entries until the next
    ''' ReDim.
    ''' </summary>
    Public Sub DeleteAll()
        NumIp = 0
        CurrentIP = 0

    End Sub

    ''' <summary>
    ''' Appends with no tolerance, order or overlap check, no undo snapshot and no event. getLevel
    ''' and the searches assume ascending chainage, so points must arrive in order.
    ''' </summary>
    Public Sub QikAddIP(ByRef chainage As Double, ByRef level As Double, ByRef length As Double, ByRef protect As Integer)
        NumIp = NumIp + 1
        ReDim Preserve vc(NumIp)
        vc(NumIp).chain = chainage
        vc(NumIp).level = level
        vc(NumIp).vcLen = length
        vc(NumIp).IPProtection = protect
        endChain = chainage
        startChain = vc(1).chain
        CurrentIP = 0
    End Sub

    ''' <summary>
    ''' Finds the turning point of the curve at an IP, only where the grades change sign. Returns
    ''' undefDbl and bHigh 0 for end IPs, for same-sign grades, or when the turning point falls
    ''' outside the curve. Example: g1 = 0.04, g2 = -0.02 and length 60 give B = 0.01, a = -0.0005
    ''' and L1 = 10, so hiX is 10 past the IP and hiY is 0.4 below the IP level.
    ''' </summary>
    Public Sub GetHiLow(ByRef ipNo As Integer, ByRef hiX As Double, ByRef hiY As Double, ByRef bHigh As Integer)
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '@@09-04-97
        'Change #1608       30-11-98      K3809
        'Given an IP with a vc length will determine
        'the max/min attainable.
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Designed to be converted to a function
        Dim left As Double, Right As Double
        Dim dist As Double, ipx As Double, ipy As Double
        Dim L1 As Double     'K3809
        Dim GradeOut As Double, GradeIn As Double
        Dim B As Double, a As Double, c As Double   'parabola coefficients for this IP only

        hiX = undefDbl
        hiY = undefDbl
        bHigh = 0
        If ipNo = 1 Then Exit Sub
        If ipNo = NumIp Then Exit Sub
        If vc(ipNo).chain <> vc(ipNo - 1).chain Then
            GradeIn = (vc(ipNo).level - vc(ipNo - 1).level) / (vc(ipNo).chain - vc(ipNo - 1).chain)
        Else
            GradeIn = 0.0
        End If
        If vc(ipNo + 1).chain <> vc(ipNo).chain Then
            GradeOut = (vc(ipNo + 1).level - vc(ipNo).level) / (vc(ipNo + 1).chain - vc(ipNo).chain)
        Else
            GradeOut = 0.0
        End If

        'Grades on both sides must not be the same sign
        If GradeIn >= 0 And GradeOut >= 0 Then Exit Sub
        If GradeIn <= 0 And GradeOut <= 0 Then Exit Sub

        left = vc(ipNo).chain - vc(ipNo).vcLen * 0.5
        Right = vc(ipNo).chain + vc(ipNo).vcLen * 0.5

        'K3809     1-12-98
        dist = vc(ipNo).vcLen / 2.0
        If dist < 0.0006 Then dist = 0.0005
        'The next few lines are exported from procedure makevc
        Dim ref As Double, InGrade As Double, OutGrade As Double
        OutGrade = GradeOut 'only if there is a vc there.
        InGrade = GradeIn   'revision B rev 1  support estimation of grades for assisted design.
        B = (InGrade + OutGrade) / 2.0
        a = (OutGrade - B) / (2.0 * dist)
        ' Guards the division by a when L1 is computed below.
        If a = 0.0# Then  'K3809
            Exit Sub
        End If
        ref = vc(ipNo).level + OutGrade * dist
        c = ref - a * dist * dist - B * dist
        'here is the end of it
        'K3809    1-12-98   added following until conditional
        L1 = -1 * B / (2 * a)
        If vc(ipNo).chain + L1 < left Then
            Exit Sub
        End If
        If vc(ipNo).chain + L1 > Right Then
            Exit Sub
        End If
        hiX = vc(ipNo).chain + L1
        ' bHigh is 2 when the turning point lies below the IP level and 1 otherwise.
        hiY = a * L1 * L1 + B * L1 + c 'equation for hi level
        'K3809     Added end conditions K1403.
        If hiY < vc(ipNo).level Then
            bHigh = 2 'a low point
        Else
            bHigh = 1 'a high point
        End If
    End Sub
    ''' <summary>
    ''' Gives grades for a trial IP at XValue, YValue against its neighbours, and the longest curve
    ''' it could take without meeting their curves. Grades are plain ratios, outside the profile
    ''' as inside. Example: a previous curve ending at 120, a next curve starting at 190 and a
    ''' trial at 150 leave room of 30 and 40, so maxLen = 60.
    ''' </summary>
    Public Sub TrialGrades(ByRef XValue As Double, ByRef YValue As Double, ByRef g1 As Double, ByRef g2 As Double, ByRef maxLen As Double, ByRef bError As Boolean)
        'Given a chainage, level value on a profile results are returned to help
        'position a new IP and assign it a vc.
        'g1             - grade coming into the proposed point (undef.DBL pass back if n/a
        'g2             - "        "  gong out of the proposed point (".")
        'maxlen         - maximum possible value for a vc length.
        'bError         - set when no possible length is found.

        'Determine if the IP is to the left or right of the vc
        'or no vc present at all, Assume Left is had for the below if the left case overlaps
        'the right case
        Dim A As Integer
        Dim PrevEnd As Double, nextStart As Double
        bError = False
        If XValue < vc(1).chain Then
            'This ip is to the left of the proposed VC
            g1 = undefDbl
            g2 = (YValue - vc(1).level) / (XValue - vc(1).chain)
            Exit Sub
        End If

        If XValue > vc(NumIp).chain Then
            'This IP is to the right of the VC
            g2 = undefDbl
            g1 = (YValue - vc(NumIp).level) / (XValue - vc(NumIp).chain)
            Exit Sub
        End If

        'the IP is to the right of the first IP
        'AND IS WITHIN THE VC
        For A = 2 To NumIp
            ' A trial chainage equal to an existing IP chainage matches no gap and ends as an
            ' error.
            If XValue > vc(A - 1).chain And XValue < vc(A).chain Then
                g2 = (YValue - vc(A).level) / (XValue - vc(A).chain)
                g1 = (YValue - vc(A - 1).level) / (XValue - vc(A - 1).chain)
                '30-12-96 New code to find the maxium possible length

                PrevEnd = vc(A - 1).chain + 0.5 * vc(A - 1).vcLen
                nextStart = vc(A).chain - 0.5 * vc(A).vcLen
                ' There is no room when the neighbouring curves already overlap or the trial point
                ' lies inside either one.
                If PrevEnd > nextStart Then
                    bError = True
                    maxLen = 0.0#
                    Exit Sub
                End If
                If PrevEnd > XValue Then
                    maxLen = 0.0#
                    bError = True
                    Exit Sub
                End If
                If nextStart < XValue Then
                    maxLen = 0.0#
                    bError = True
                    Exit Sub
                End If
                PrevEnd = XValue - PrevEnd
                nextStart = nextStart - XValue
                maxLen = PrevEnd
                If nextStart < PrevEnd Then maxLen = nextStart
                maxLen = 2.0# * maxLen
                Exit Sub
            End If
        Next
        ' No value found -  must be an error
        bError = True
    End Sub



    ''' <summary>
    ''' Same room calculation as TrialGrades, for an existing IP. An end IP is treated as having
    ''' 10000 of free length on its open side. The result is 0 when the IP sits inside a
    ''' neighbouring curve.
    ''' </summary>
    Public Sub GetMaxLen(ByRef ipNo As Integer, ByRef maxLen As Double)
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        'Given an Ip with specific chainage this procedure determines the maximum
        'possible length for that Ip's vc
        '@@26-11-96
        '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        Dim PrevEnd As Double, nextStart As Double
        Dim iptCh As Double
        'Check the Ip is not to the left of the vc
        iptCh = vc(ipNo).chain
        If ipNo = 1 Then
            PrevEnd = vc(1).chain - 10000.0#
        Else
            PrevEnd = vc(ipNo - 1).chain + 0.5 * vc(ipNo - 1).vcLen
        End If
        If ipNo = NumIp Then
            nextStart = vc(NumIp).chain + 10000.0#
        Else
            nextStart = vc(ipNo + 1).chain - 0.5 * vc(ipNo + 1).vcLen
        End If
        If PrevEnd > iptCh Then
            maxLen = 0.0
            Exit Sub
        End If
        If nextStart < iptCh Then
            maxLen = 0.0
            Exit Sub
        End If
        PrevEnd = iptCh - PrevEnd
        nextStart = nextStart - iptCh
        maxLen = PrevEnd
        If nextStart < PrevEnd Then maxLen = nextStart
        maxLen = maxLen * 2.0

    End Sub

    ''' <summary>
    ''' Records the state after an edit as snapshot undoCount, so undo steps back to undoCount - 1.
    ''' ReDim Preserve to undoCount drops any snapshots above it, so a new edit discards the redo
    ''' history. Example with snapshots 1 to 3: undo restores 2, and a new edit then writes slot 3
    ''' and cuts anything beyond. Slot 0 is never used. Within this class only AddIP and resetUndo
    ''' store snapshots.
    ''' </summary>
    Public Sub addUndo()
        'Saves the vc for undo (also used as an insert points
        'for redo)
        ' reDoCount is the maximum number of elements in the record
        ' UndoCount is the currently used record and the one that
        ' is copied to the array.
        ' maxUndo is the constant declaring the maximum number of
        ' elements to be recorded into the undo array.
        ' On an undo, the "redocount" is reduced by 1 and the corresponding
        ' element of the array is used to restore the vc.
        ' On a redo, "redocount" is incremented by 1 and the corresponding
        ' array element is transfered to the VC.

        ' Changed #1158
        Dim thisRec As vcRec, iundo As Integer

        ' No snapshot is stored for fewer than two IPs, or while ignoreUndoSaveRequest is in
        ' force.
        If NumIp < 2 Then Exit Sub
        If ignoreUndoSave Then Exit Sub
        undoCount = undoCount + 1

        ' When full, the oldest snapshot is dropped by shifting slots 2 to maxUndo down one. With
        ' maxUndo 20, the 21st save loses snapshot 1.
        If undoCount > maxUndo Then
            'code to shift all the vcs down
            'by one record in the undo array.
            For iundo = 2 To maxUndo
                undo(iundo - 1) = undo(iundo)

            Next
            undoCount = maxUndo
        End If

        'Code to expand the array size
        ReDim Preserve undo(undoCount)
        With undo(undoCount)
            .NumIp = NumIp
            ' CopyArray gives the snapshot its own array. vcRec is a structure, so later edits to
            ' vc do not reach it.
            .vc = Compatibility.VB6.CopyArray(vc)
            .startChain = startChain
            .endChain = endChain
        End With

    End Sub
    Public Sub unDoVC(ByRef bError As Boolean)
        'Used to undo the most recent action.
        'Does not decrement redoCount, this happens
        'under redo.

        Dim iIATemp As Integer
        ' Snapshot 1 is the floor: undo from it reports an error and leaves undoCount at 1. As in
        ' reDoVC, a restore raises affectedRange over the whole range.
        undoCount = undoCount - 1
        If undoCount < 1 Then
            bError = True
            undoCount = 1
            Exit Sub
        End If
        'Use the specified previous array element
        vc = Compatibility.VB6.CopyArray(undo(undoCount).vc)
        NumIp = undo(undoCount).NumIp
        startChain = undo(undoCount).startChain
        endChain = undo(undoCount).endChain
        CurrentIP = 0
        RaiseEvent affectedRange(undefDbl, largeNum)

    End Sub

    Public Sub reDoVC(ByRef bError As Boolean)
        'Increments the redox element of the undo array by one.
        'Does not change the redoCount which used by undo.

        'Change #1158 changing to datatype VCrec
        Dim iIATemp As Integer
        ' Redo stops at the highest snapshot still in the array.
        undoCount = undoCount + 1
        If undoCount > UBound(undo) Then
            undoCount = UBound(undo)
            bError = True
            Exit Sub
        End If
        'Use the specified previous array element
        vc = Compatibility.VB6.CopyArray(undo(undoCount).vc)
        NumIp = undo(undoCount).NumIp
        startChain = undo(undoCount).startChain
        endChain = undo(undoCount).endChain
        CurrentIP = 0

        ' The whole profile may have changed, so the range passed spans undefDbl to largeNum.
        RaiseEvent affectedRange(undefDbl, largeNum)

    End Sub

    ''' <summary>
    ''' maxUndo is read only by addUndo, so a new limit takes effect at the next save.
    ''' </summary>
    Public Sub setMaxUndo(ByRef NewMax As Integer)
        'Sets the maximum level of undo stacking.
        ' if newMax is less than number of IPs in the
        'VC then the further will not be saved on future
        'vc saving.
        ' NewMax ,,,,,passed IN
        maxUndo = NewMax
    End Sub

    ''' <summary>
    ''' Deletes by IP number, only when its protection equals protectNumber. ipSaved is not checked
    ''' here.
    ''' </summary>
    Public Sub DeleteProtectedIP(ByRef ipNo As Integer, ByRef protectNumber As Integer, ByRef bError As Boolean)
        'Deletes the IP at a given chainage if possible.
        'Must somehow advise the calling procedure of a problem
        'with at least two points being necessary.
        Dim i As Integer
        Dim ipe As Integer

        bError = True
        ipe = ipNo
        If ipNo < 1 Or ipNo > NumIp Then Exit Sub
        If vc(ipNo).IPProtection <> protectNumber Then Exit Sub
        If NumIp <= 1 Then
            Exit Sub
        End If

        If ipe = NumIp Then
            'im deleting the last IP    - FINE
            NumIp = NumIp - 1
            CurrentIP = 0
            ReDim Preserve vc(NumIp)
            endChain = vc(NumIp).chain
            bError = False
        Else
            'ok, its somewehere within the vertical curve
            For i = ipe To NumIp - 1
                vc(i) = vc(i + 1)
            Next
            NumIp = NumIp - 1
            CurrentIP = 0   'K3809
            If NumIp >= 1 Then
                ReDim Preserve vc(NumIp)
            Else
                'All IPs have been deleted.  K0753
                Erase vc
            End If
            startChain = vc(1).chain
            'endChain  Not yet altered.
            bError = False
        End If
    End Sub


    'Changes 27-10-97
    Public Sub makeTempCopy()
        ' Keeps one snapshot apart from the undo history. Taking it stores no undo and raises no
        ' event.
        tempCopy.endChain = endChain
        tempCopy.NumIp = NumIp
        tempCopy.startChain = startChain
        tempCopy.vc = Compatibility.VB6.CopyArray(vc)
    End Sub

    ''' <summary>
    ''' Restoring raises no affectedRange event and clears the level cache.
    ''' </summary>
    Public Sub reInstateTempCopy()
        endChain = tempCopy.endChain
        NumIp = tempCopy.NumIp
        startChain = tempCopy.startChain
        vc = Compatibility.VB6.CopyArray(tempCopy.vc)
        CurrentIP = 0
    End Sub

    Public Sub ignoreUndoSaveRequest()
        ignoreUndoSave = True
    End Sub

    Public Sub turnOnUndoSaveRequest()
        ignoreUndoSave = False
    End Sub

    Public Sub VersionNo(ByRef Version As String)
        Version = "prjVc5  Version 2  20-5-2004"
    End Sub

    Public Sub changeProtection(ByRef ipNo As Integer, ByRef newProtect As Integer, ByRef bError As Boolean)
        If ipNo < 1 Or ipNo > NumIp Then  'K0749
            bError = True
        Else
            vc(ipNo).IPProtection = newProtect
            bError = False
        End If
    End Sub

    ''' <summary>
    ''' The history becomes a single snapshot of the current state, so an immediate undo reports an
    ''' error.
    ''' </summary>
    Public Sub resetUndo()
        'Procedure erases the entire undo table by setting the undo count to 1
        'then erasing it;
        undoCount = 1
        ReDim Preserve undo(undoCount)
        With undo(undoCount)
            .NumIp = NumIp
            .vc = Compatibility.VB6.CopyArray(vc)
            .startChain = startChain
            .endChain = endChain
        End With
    End Sub

    ''' <summary>
    ''' Moves IP 1 to 1 before the ease start when the ease starts earlier. Its level is kept, so
    ''' the first grade changes.
    ''' </summary>
    Public Sub adjustEaseStart(ByVal startChForEase As Double)
        'Procedure used to resolve problems of creating an ease curve and natural overlaps
        'It merely changes the start chainage of the vertical curve if it is more distant
        'than the start of an ease curve.
        Dim thischain As Double
        If startChForEase < vc(1).chain Then
            'adjust point no 1
            vc(1).chain = startChForEase - 1.0
            startChain = vc(1).chain
        End If
    End Sub

    ''' <summary>
    ''' Moves the last IP to 1 past the ease end when the ease ends later. Its level is kept, so the
    ''' last grade changes.
    ''' </summary>
    Public Sub adjustEaseEnd(ByVal endChForEase As Double)
        Dim NoIps As Integer
        'Procedure used to resolve problems of creating an ease curve and natural overlaps
        'It merely changes the end chainage of the vertical curve if it is more distant
        'than the end of an ease curve.
        Dim thischain As Double
        NoIps = UBound(vc)
        If endChForEase > vc(NoIps).chain Then
            'adjust the last point

            vc(NoIps).chain = endChForEase + 1.0
            endChain = vc(NoIps).chain
        End If
    End Sub

    ''' <summary>
    ''' Returns True when every point in chList matches an IP within 0.2 mm of chainage, 0.5 mm of
    ''' level and 1 mm of length. IPs here that chList lacks do not make it False. chList is read
    ''' from index 1.
    ''' </summary>
    Public Function nochange(ByVal chList() As modPublics.vcRecTYPE) As Boolean
        'Returns true if the VC has not changed against the vertical Curve.
        'False otherwise
        Dim i As Integer, a As Integer, b As Integer

        Dim pos As Integer


        b = UBound(chList)
        For a = 1 To b
            If findIPbyCh(chList(a).chain, pos) Then  'found the annoying IP

                If Math.Abs(chList(a).level - vc(pos).level) > 0.5 / 1000 Then
                    Return False
                End If
                If Math.Abs(chList(a).length - vc(pos).vcLen) > 1.0# / 1000 Then
                    Return False
                End If
            Else
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Deletes every IP whose curve span overlaps startChainDel to endChainDel. Only a protectedVal
    ''' of -1 skips the protection test. Any other value, including 0, deletes only IPs with that
    ''' protection. IPs with ipSaved = 1 are never deleted. No undo snapshot is taken and no event
    ''' is raised.
    ''' </summary>
    Public Sub deleteRange(ByRef startChainDel As Double, ByRef endChainDel As Double,
        Optional ByRef protectedVal As Integer = -1)
        'Procedure accepts two chainage parameters and deletes all the points for which
        'the range is overlapped at all.

        'Procedure also accepts an optional input parameter "protectVal"  ENH-1  V2.0  14-6-2004
        '<=0 - (delete all)
        '>0  - delete only if protect value matches protectedval.
        ' eg. deleterange(s1, s2,2) will only delete Type2 c/l points.

        'Step 1 Mark all the ips as not to be deleted.

        Dim i As Integer, a As Integer, b As Integer, Count As Integer
        Dim StartCIP As Double, EndCIP As Double
        Dim tempVC() As vcRec, fTemp As Boolean

        b = NumIp
        For a = 1 To b
            vc(a).deleteFlag = 0
        Next

        'Step 2 Mark all the IPs to be deleted as to be deleted

        Count = 0
        b = NumIp

        For a = 1 To b
            ' StartCIP holds the curve end and EndCIP the curve start, and the test is an overlap
            ' of the two ranges. Example: an IP at 100 with length 40 spans 80 to 120 and is
            ' caught by a range of 115 to 200.
            StartCIP = vc(a).chain + vc(a).vcLen * 0.5
            EndCIP = vc(a).chain - vc(a).vcLen * 0.5
            If protectedVal = vc(a).IPProtection Or protectedVal = -1 Then
                fTemp = True
            Else
                fTemp = False
            End If

            If vc(a).ipSaved = 0 Then

                If startChainDel <= StartCIP Then
                    If EndCIP <= endChainDel Then
                        If fTemp Then
                            'Mark the IP to be deleted
                            vc(a).deleteFlag = 1
                            Count = Count + 1
                        End If
                    End If
                End If
            Else
                'Point is protected
            End If  'if vc(a).ipSaved
        Next


        'Step 3 Delete all points marked as such.
        If Count = 0 Then
            CurrentIP = 0
            If NumIp > 0 Then
                startChain = vc(1).chain
                endChain = vc(NumIp).chain
            End If
            Exit Sub
        End If
        ' Survivors are copied to slots 1 to n, with slot 0 unused as in vc.
        ReDim tempVC(0 To NumIp - Count)
        Count = 0
        b = NumIp
        For a = 1 To b
            If vc(a).deleteFlag = 0 Then
                Count = Count + 1
                tempVC(Count) = vc(a)
            End If
        Next
        NumIp = Count
        vc = Compatibility.VB6.CopyArray(tempVC)
        CurrentIP = 0
        If NumIp > 0 Then
            startChain = vc(1).chain
            endChain = vc(NumIp).chain
        End If

    End Sub
    ''' <summary>
    ''' An IP is marked when its curve span overlaps startChain to endChain. Both parameters
    ''' shadow the fields of the same name, so those fields are not
    ''' changed.
    ''' </summary>
    Public Sub setSave(ByRef startChain As Double, ByRef endChain As Double)
        'Procedure accepts two chainage parameters and sets an attribute indicating that
        'All ip points within this range may not be deleted ie "Ip_Saved"

        Dim StartCIP As Double, EndCIP As Double, i As Integer
        For i = 1 To NumIp
            StartCIP = vc(i).chain - vc(i).vcLen * 0.5
            EndCIP = vc(i).chain + vc(i).vcLen * 0.5
            If endChain >= StartCIP Then
                If startChain <= EndCIP Then
                    vc(i).ipSaved = 1
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Clears ipSaved using the same test as setSave.
    ''' </summary>
    Public Sub UnsetSave(ByRef startChain As Double, ByRef endChain As Double)
        'Procedure accepts two chainage parameters and clears the attribute indicating that
        'All ip points within this range may not be deleted ie "Ip_Saved"

        Dim StartCIP As Double, EndCIP As Double, i As Integer
        For i = 1 To NumIp
            StartCIP = vc(i).chain - vc(i).vcLen * 0.5
            EndCIP = vc(i).chain + vc(i).vcLen * 0.5
            If endChain >= StartCIP Then
                If startChain <= EndCIP Then
                    vc(i).ipSaved = 0
                End If

            End If
        Next
    End Sub

    ''' <summary>
    ''' Replaces all IPs. A point less than 3 mm beyond the last kept one, or behind it, is skipped,
    ''' so input must be ascending. Example: 10.000, 10.002 and 10.010 keep 10.000 and 10.010. Every
    ''' curve length is set to 1 mm.
    ''' </summary>
    Public Sub addIPsFromChLevLen(ByRef data() As modStructures.profileType)
        'New sub    7/4/2003
        'Loads up a Vertical Curve object with Chainage, Level, Length and Protection

        'V4.0bMay2002 discontiguous
        '             Check the vc starts from chainage zero
        ReDim vc(UBound(data))
        NumIp = UBound(data)
        CurrentIP = 0 ' V4.1
        'Step 1 Obtain the next z value from the Data array
        '       If the next value is different to the last then
        Dim ipCount As Integer, i As Integer, lastX As Double = undefDbl, currentX As Double
        ipCount = 0
        For i = 1 To UBound(data)
            'discontiguous
            currentX = data(i).chainage
            ' lastX starts at undefDbl, so the first point is always kept.
            If currentX - lastX < 0.003 Then   ' 3 mm change from last chainage
                Continue For
            End If
            '      continue as normal
            ipCount = ipCount + 1
            lastX = currentX
            With vc(ipCount)
                On Error Resume Next
                .chain = data(i).chainage
                .level = data(i).level
                .vcLen = 1 / 1000
                .IPProtection = 0
                .ipSaved = 0
            End With
        Next
        ' Empty input leaves NumIp at 0 and raises no event.
        If UBound(data) = 0 Then
            Exit Sub
        End If
        NumIp = ipCount
        ReDim Preserve vc(NumIp)
        startChain = vc(1).chain
        endChain = vc(NumIp).chain
        RaiseEvent affectedRange(startChain, endChain)

    End Sub


    ''' <summary>
    ''' Same as the overload above, but keeps each point's curve length.
    ''' </summary>
    Public Sub addIPsFromChLevLen(ByRef data() As RoadsDrainsCommunicator.Module1.makeVCIPType)

        ' V4.1
        '
        'New sub    7/4/2003
        'Loads up a Vertical Curve object with Chainage, Level, Length and Protection

        'V4.0bMay2002 discontiguous
        '             Check the vc starts from chainage zero
        ReDim Preserve vc(UBound(data))
        NumIp = UBound(data)
        CurrentIP = 0
        'Step 1 Obtain the next z value from the Data array
        '       If the next value is different to the last then
        Dim ipCount As Integer, i As Integer, lastX As Double = undefDbl, currentX As Double
        ipCount = 0
        For i = 1 To UBound(data)
            'discontiguous
            currentX = data(i).chainage
            If currentX - lastX < 0.003 Then   ' 3 mm change from last chainage
                Continue For
            End If
            '      continue as normal
            ipCount = ipCount + 1
            lastX = currentX
            With vc(ipCount)
                On Error Resume Next    'Fixed Here V4.1
                .chain = data(i).chainage
                .level = data(i).level
                .vcLen = data(i).length
                .IPProtection = 0
                .ipSaved = 0
            End With

        Next
        If UBound(data) = 0 Then
            Exit Sub
        End If
        NumIp = ipCount
        ReDim Preserve vc(NumIp)
        startChain = vc(1).chain
        endChain = vc(NumIp).chain
        RaiseEvent affectedRange(startChain, endChain)

    End Sub

    ''' <summary>
    ''' Each string is read as chainage, level, length and protection using Val, which takes a
    ''' leading number and gives 0 when there is none. ipSaved is reset to 0, so the fifth field
    ''' written by convertIPsstringout is not restored.
    ''' </summary>
    Public Sub addIPsFromfILEsTRING(ByRef data() As String)

        ' V4.1
        '
        'New sub    7/4/2003
        'Loads up a Vertical Curve object with Chainage, Level, Length and Protection

        'V4.0bMay2002 discontiguous
        '             Check the vc starts from chainage zero
        ReDim Preserve vc(UBound(data))
        NumIp = UBound(data)
        CurrentIP = 0
        'Step 1 Obtain the next z value from the Data array
        '       If the next value is different to the last then
        Dim ipCount As Integer, i As Integer, lastX As Double = undefDbl, currentX As Double
        ipCount = 0
        Dim dataParts() As String
        For i = 1 To UBound(data)
            'discontiguous
            dataParts = Split(data(i), ",")
            If Trim(data(i)) = "" Then Continue For
            currentX = Val(dataParts(0))
            If currentX - lastX < 0.003 Then   ' 3 mm change from last chainage
                Continue For
            End If
            '      continue as normal
            ipCount = ipCount + 1
            lastX = currentX
            With vc(ipCount)
                On Error Resume Next    'Fixed Here V4.1
                .chain = Val(dataParts(0))
                .level = Val(dataParts(1))
                .vcLen = Val(dataParts(2))
                .IPProtection = Val(dataParts(3))
                .ipSaved = 0
            End With

        Next
        If ipCount = 0 Then
            NumIp = 0
            Exit Sub
        End If
        NumIp = ipCount
        ReDim Preserve vc(NumIp)
        startChain = vc(1).chain
        endChain = vc(NumIp).chain
        RaiseEvent affectedRange(startChain, endChain)

    End Sub


    ''' <summary>
    ''' Fills structures, not strings. vcID is not copied out.
    ''' </summary>
    Public Sub convertIPsToString(ByRef data() As RoadsDrainsCommunicator.Module1.makeVCIPType)

        'New sub    7/4/2003
        'Returns the Chainage, Level, Length and Protection of each IP

        'V4.0bMay2002 
        Dim i As Integer, s As String, outstring As String

        ReDim data(NumIp)
        For i = 1 To NumIp
            With vc(i)
                data(i).chainage = .chain
                data(i).level = .level
                data(i).length = .vcLen
                data(i).IPprotection = .IPProtection
            End With
        Next
    End Sub


    ''' <summary>
    ''' Writes chainage, level, length, protection and ipSaved, each followed by a comma. Str always
    ''' uses a period as decimal separator, which Val reads back. Trim strips the leading space Str
    ''' puts before positive numbers.
    ''' </summary>
    Public Sub convertIPsstringout(ByRef data() As String)
        'New sub    7/4/2003
        'Returns each IP as a comma separated string of Chainage, Level, Length, Protection and Saved flag

        'V4.0bMay2002
        Dim i As Integer, s As String, outstring As String

        ReDim data(NumIp)
        For i = 1 To NumIp
            With vc(i)
                outstring = ""
                outstring = outstring & Trim(Str(.chain)) & ","
                outstring = outstring & Trim(Str(.level)) & ","
                outstring = outstring & Trim(Str(.vcLen)) & ","
                outstring = outstring & Trim(Str(.IPProtection)) & ","
                outstring = outstring & Trim(Str(.ipSaved)) & ","
                'Change 23-2-2004   ID no
                data(i) = outstring
            End With
        Next
    End Sub


    ''' <summary>
    ''' Rebuilds the profile around a kerb return from the IPs before and after it. Undo snapshots
    ''' are suspended for the whole rebuild and switched back on at each exit.
    ''' </summary>
    Public Sub updateKerbReturnVC(ByRef startdata() As RoadsDrainsCommunicator.Module1.makeVCIPType, ByRef endData() As RoadsDrainsCommunicator.Module1.makeVCIPType, ByRef method As String, ByRef midChainage As Double)
        ignoreUndoSaveRequest()
        Dim startFinal() As vcRec
        Dim endFinal() As vcRec
        Dim mlength As Double
        splitData(startdata, startFinal)
        splitData(endData, endFinal)
        Dim firstCh As Double, lastS As Double
        Dim secondCh As Double, lastStartIpCh As Double
        Dim A As Integer, inew As Boolean, maxLen As Double
        Dim testStart As Double, testEnd As Double, ip1 As Integer, ip2 As Integer
        Dim prot1 As Integer, prot2 As Integer
        If UBound(startFinal) = 0 Then
            lastS = -1000.0#  'must make the distance on a chainageless than 2 metres???
            lastStartIpCh = -1000.0#
        Else
            'Determine the end of the startfinal ip
            With startFinal(UBound(startFinal))
                lastS = .chain + 0.5 * .vcLen
                lastStartIpCh = .chain
            End With
        End If

        If UBound(endFinal) = 0 Then
            firstCh = 100000
            secondCh = firstCh
        Else
            With endFinal(1)
                firstCh = .chain - .vcLen * 0.5
                secondCh = endFinal(1).chain
            End With
        End If
        ' Under Option Compare Text this comparison of method ignores case.
        Select Case method
            Case ts(81).U, ts(81).a ' "Insert Kerb"  'at a point on the old kerb  i.e. start compare is sorted with 1052

                ' step 1 reset the vc
                DeleteAll()
                ' After DeleteAll, both sides are added with AddIP, which keeps order and trims
                ' overlapping lengths. Refusals returned in inew are not checked.
                For A = 1 To UBound(startFinal)  'Add the data sent in from start to this vertical curve

                    AddIP(startFinal(A).chain, startFinal(A).level, _
                    startFinal(A).vcLen, CShort(startFinal(A).IPProtection), _
                    mlength, VCTol, inew)
                Next
                For A = 1 To UBound(endFinal)
                    AddIP(endFinal(A).chain, endFinal(A).level, _
                    endFinal(A).vcLen, CShort(endFinal(A).IPProtection), _
                    mlength, VCTol, inew)

                Next
                computeKerb(midChainage)
            Case ts(82).U, ts(82).a '"Change Kerb"
                'Delete the old data from before to just after the last ip
                'and the old data from just before to after the first ip
                testStart = lastS - 10000
                ' Removes protection 0 IPs up to just past the end of the last start curve and
                ' from just before the first end curve onward, then protection 2 IPs across the
                ' whole span.
                testEnd = lastS + 0.0001
                deleteRange(testStart, testEnd, 0)
                testStart = firstCh - 0.0001
                testEnd = firstCh + 10000
                deleteRange(testStart, testEnd, 0)

                'Delete everything in between the start and finish x values
                testStart = lastS - 10000
                testEnd = firstCh + 10000

                deleteRange(testStart, testEnd, 2)
                'Add the new data:
                ' Start
                For A = 1 To UBound(startFinal)
                    AddIP(startFinal(A).chain, startFinal(A).level, _
                    startFinal(A).vcLen, CShort(startFinal(A).IPProtection), _
                    mlength, VCTol, inew)
                Next

                ' Finish
                For A = 1 To UBound(endFinal)
                    AddIP(endFinal(A).chain, endFinal(A).level, _
                    endFinal(A).vcLen, CShort(endFinal(A).IPProtection), _
                    mlength, VCTol, inew)

                    'Carry out similar process as above
                Next

            Case ts(83).U, ts(83).a ' "Insert Kerb"
                'Delete all data between the two end x values (don't include them in the delete)
                'But include the 'CARRIAGEWAY IP'
                'Delete the old data in between the two end ips of the kerb envelope
                testStart = lastS - 10000
                testEnd = lastS + 0.0001
                deleteRange(testStart, testEnd, 0)
                testStart = firstCh - 0.0001
                testEnd = firstCh + 10000
                deleteRange(testStart, testEnd, 0)
                'Delete everything in between the start and finish x values
                testStart = lastS - 10000
                testEnd = firstCh + 10000
                deleteRange(testStart, testEnd, 2)


                For A = 1 To UBound(startFinal)
                    AddIP(startFinal(A).chain, startFinal(A).level, _
                    startFinal(A).vcLen, CShort(startFinal(A).IPProtection), _
                    mlength, VCTol, inew)
                Next
                For A = 1 To UBound(endFinal)
                    AddIP(endFinal(A).chain, endFinal(A).level, _
                    endFinal(A).vcLen, CShort(endFinal(A).IPProtection), _
                    mlength, VCTol, inew)
                Next
                findNearest(lastStartIpCh, ip1, prot1, inew)
                findNearest(secondCh, ip2, prot2, inew)

                ' Re-grading needs at least two IPs strictly between the two tie points.
                If ip2 - ip1 <= 2 Then

                    MsgBox(GETTEXT(1328, "Unable to keep grades - insufficient IPs between the TP Points"), , "Civil Site Design")
                    'Not enough space to retain the grade at this point.
                    turnOnUndoSaveRequest()
                    Exit Sub
                End If

                If ip1 > 1 Then
                    myUtility.RoadPtsInterpolate(vc(ip1 - 1).chain, vc(ip1 - 1).level, vc(ip1).chain, vc(ip1).level, _
                    vc(ip1 + 1).chain, vc(ip1 + 1).level)

                    CurrentIP = 0
                End If
                If ip2 <= NumIp - 1 Then
                    myUtility.RoadPtsInterpolate(vc(ip2).chain, vc(ip2).level, vc(ip2 + 1).chain, vc(ip2 + 1).level, _
                    vc(ip2 - 1).chain, vc(ip2 - 1).level)
                    CurrentIP = 0
                End If

        End Select
        Me.turnOnUndoSaveRequest()
    End Sub ' changes 28-9-01      roads GUI   alter vertical curve

    ''' <summary>
    ''' Curve lengths below 1 mm are raised to 1 mm.
    ''' </summary>
    Private Sub splitData(ByRef startASC() As RoadsDrainsCommunicator.Module1.makeVCIPType, _
    ByRef Final() As vcRec)
        Dim A As Integer, mystring() As String
        ReDim Final(UBound(startASC))
        For A = 1 To UBound(startASC)
            Final(A).chain = startASC(A).chainage
            Final(A).level = startASC(A).level
            Final(A).IPProtection = startASC(A).IPprotection
            Final(A).vcLen = 0.0
            Final(A).vcLen = startASC(A).length
            If Final(A).vcLen < 0.001 Then Final(A).vcLen = 0.001
            Final(A).vcID = startASC(A).vcID
        Next
    End Sub


    ''' <summary>
    ''' Given a chainage x on the kerb, finds the IPs either side of it, ipNo before and IpNo2
    ''' after, and replaces the corner between them with one or two new IPs. Returns "" on success
    ''' or when x is at an IP, and a message otherwise. Refused at the first or last IP, or when
    ''' either flanking IP has a curve longer than 0.1.
    ''' </summary>
    Public Function computeKerb(ByRef x As Double) As String
        'Procedure is passed the chainage value of a point found on the kerb envelope
        'and returns the point three points centred about this point which may be
        'used to replace the corresponding IPs of the vc.

        Dim ipNo As Integer, chainage As Double, level As Double, grade As Double
        Dim length As Double, protect As Integer, g1 As Double, g2 As Double, b As Double
        Dim maxChainage As Double
        Dim c As Double, d As Double, k As Double, l As Double, m As Double, n As Double
        Dim StartChainage As Double, startLevel As Double, startLength As Double
        Dim endChainage As Double, endLevel As Double, endLength As Double
        Dim midChainage As Double, midLevel As Double, bError As Boolean
        Dim NumberOfPtsForVc As Integer, LevSum As Double
        Dim newPoint As Double, IpNo2 As Integer, inew As Boolean
        Dim SI3 As Double
        Dim p As Integer
        Dim dErr As Double

        computeKerb = ""
        ' undefDbl is below testDbl, so an undefined chainage returns at once.
        If x < testDbl Then
            Exit Function
        End If
        'Obtain the nearest ip number to x
        findNearest(x, ipNo, p, bError)
        getIP(ipNo, chainage, level, length, p, g1, g2)
        If Math.Abs(x - chainage) < 1.0# / 1000 Then GoTo done

        'From here, where x is not at the ipNO or in fact on the ip the value of the gradients
        'are horrible, d'oh ....
        'for instance the + or - depends on which side of l is it.
        If chainage > x Then
            'the ip is just after the kerb point at x:
            IpNo2 = ipNo            'insert a point before this one
            ipNo = IpNo2 - 1
            'To be replaced by the first point on the new vc
        Else
            'the ip is just before the kerb point at x:
            IpNo2 = ipNo + 1
            'Point to be replaced by the last point on the new vc.
        End If

        'Check that neither of these points is at the start or end of the existing vc
        'If so ignore - no change !
        If ipNo <= 1 Then
            computeKerb = GETTEXT(1329, "Cannot insert before 1st IP - Curb Return")
            Exit Function
        End If

        If IpNo2 >= getNumIps Then
            computeKerb = GETTEXT(1330, "Cannot insert after last IP - Curb Return")
            Exit Function
        End If

        'O.K. lets check if the lengths are non zero either at the first or last ips:

        getIP(ipNo, c, d, length, p, k, g2)
        If length > 1.0# / 10 Then
            computeKerb = GETTEXT(1331, "First IP has non zero length - Curb Return")
            'first IP has a non zero vc length
            'this should not happen, should have been resolved
            'somewhere with vertical curve intersection routine
            'If it has, we provide a sensible answer, but compromise
            'the grade (its is only one rectangle out though, and
            'may be the appropriate course of action.
            'BUT BETTER: keep them apart from each other.
            GoTo done
        End If
        getIP(IpNo2, l, m, length, p, g1, n)
        If length > 1.0# / 10.0# Then
            computeKerb = GETTEXT(1332, "Last IP has non zero length - Curb Return")
            GoTo done
        End If
        'New step
        ' To resolve the problem until H3.0g9 skip this last bit - revert to replacing the
        'range of IPs with 3 centred about the kerb line x.
        'Step 1 adjust for the kerb envelope
        StartChainage = c + 100.0#
        startLevel = d + 100.0# * k
        endChainage = l - 100.0#
        endLevel = m - 100.0# * n
        ' k is the grade into ipNo and n the grade out of IpNo2. These are projected 100 towards
        ' each other and intersected to find the corner.
        If myUtility.LineIntersectPts(c, d, StartChainage, startLevel, _
        l, m, endChainage, endLevel, _
        midChainage, midLevel, True, 0.0) Then

            'kerb envelope fits in just fine

            'Good provision lies here for e VC object to be determined.
            length = (l - c) / 4.0
            ' The new curve length is half the gap between the flanking IPs, less 20 mm, and the
            ' corner is used only if it lies in the middle half of the gap. Example: IPs at 100
            ' and 140 give a quarter of 10, a middle half of 110 to 130 and a curve length of
            ' 19.98.
            SI3 = length - 1.0# / 100
            If midChainage >= c + length And midChainage <= l - length Then
                'APPLY in as point : 
                AddIP(midChainage, midLevel, 2 * SI3, 1, dErr, VCTol, inew)
            Else

                'Add two VC extreme corners with original protect numbers

                length = (l - c) / 4.0
                SI3 = length - 1.0# / 100
                ' Otherwise two IPs go a quarter of the gap in from each flanking IP, each on that
                ' IP's grade and each with the same curve length.
                StartChainage = c + length
                startLevel = d + length * k
                AddIP(StartChainage, startLevel, 2 * SI3, 1, dErr, VCTol, inew)

                endChainage = l - length
                endLevel = m - length * n
                AddIP(endChainage, endLevel, 2 * SI3, 1, dErr, VCTol, inew)
            End If
        Else

            'Add two VC extreme corners with original protect numbers
            length = (l - c) / 4.0
            SI3 = length - 1.0# / 100
            StartChainage = c + length
            startLevel = d + length * k
            AddIP(StartChainage, startLevel, 2 * SI3, 1, dErr, VCTol, inew)

            endChainage = l - length
            endLevel = m - length * n
            AddIP(endChainage, endLevel, 2 * SI3, 1, dErr, VCTol, inew)

        End If


        computeKerb = ""
        GoTo done

done:

    End Function

    ''' <summary>
    ''' Moves every IP level by amount. With ignoreProtectedIP, only protection 0 and 3 move, and
    ''' any other protection keeps its level.
    ''' </summary>
    Public Sub AddToAllIPs(ByRef amount As Double, ByRef ignoreProtectedIP As Boolean)
        Dim i As Integer
        'If ignoreProtectedIP is true then any ip with a protection number 1,2 should
        'be ignored from having the level alteration.
        If ignoreProtectedIP Then
            For i = 1 To UBound(vc)
                If vc(i).IPProtection = 0 Or vc(i).IPProtection = 3 Then
                    vc(i).level = vc(i).level + amount
                End If
            Next

        Else
            For i = 1 To UBound(vc)
                vc(i).level = vc(i).level + amount
            Next
        End If
        CurrentIP = 0
        startChain = vc(1).chain
        endChain = vc(NumIp).chain
        RaiseEvent affectedRange(startChain, endChain)

    End Sub

    ''' <summary>
    ''' Replaces all IPs from index 1 up, with ipSaved and deleteFlag starting at 0. An empty array
    ''' sets the start and end chainage to 0.
    ''' </summary>
    Public Sub passInTempVC(ByRef tempVC() As RoadsDrainsCommunicator.Module1.makeVCIPType)
        Dim i As Integer
        ReDim vc(UBound(tempVC))
        For i = 1 To UBound(vc)
            vc(i).chain = tempVC(i).chainage
            vc(i).level = tempVC(i).level
            vc(i).vcLen = tempVC(i).length
            vc(i).IPProtection = tempVC(i).IPprotection
            vc(i).vcID = tempVC(i).vcID
        Next
        If UBound(vc) >= 1 Then
            startChain = vc(1).chain
            endChain = vc(UBound(tempVC)).chain
            NumIp = UBound(tempVC)
        Else
            'Zero the array
            startChain = 0.0#
            endChain = 0.0#
            NumIp = 0
        End If
        CurrentIP = 0
        RaiseEvent affectedRange(startChain, endChain)
    End Sub

    ''' <summary>
    ''' Copies every IP regardless of protection. vcID is not copied.
    ''' </summary>
    Public Sub returnTempVC(ByRef tempVc() As RoadsDrainsCommunicator.Module1.makeVCIPType)
        Dim i As Integer
        'Procedure just returns the VC regardless of the protection
        'This should be used with the paste option of VC creator.

        If NumIp = 0 Then
            ReDim tempVc(0)

            Exit Sub
        End If
        ReDim tempVc(UBound(vc))
        For i = 1 To UBound(tempVc)
            tempVc(i).chainage = vc(i).chain
            tempVc(i).level = vc(i).level
            tempVc(i).length = vc(i).vcLen
            tempVc(i).IPprotection = vc(i).IPProtection
        Next

    End Sub

    ''' <summary>
    ''' Widens the box already held in maxMin and never narrows it.
    ''' </summary>
    Public Sub totalMaxMin(ByVal maxMin As clsMaxMinXY)
        'Returns the total maximum and minimum necesary to represent the design ... TVC
        'Other Private/public functions ... findMaxMin ...
        '
        Dim iPoint As Integer
        Dim ii As Integer
        iPoint = UBound(vc)
        With maxMin
            .xMin = Math.Min(.xMin, vc(1).chain)
            .xMax = Math.Max(.xMax, vc(iPoint).chain)
            For ii = 1 To iPoint
                .yMin = Math.Min(.yMin, vc(ii).level)
                .yMax = Math.Max(.yMax, vc(ii).level)
            Next
        End With
    End Sub

    ''' <summary>
    ''' Samples levels at both ends and every 1 between xMin and xMax, and skips points with no
    ''' level.
    ''' </summary>
    Public Sub partialMaxMin(ByVal maxMin As clsMaxMinXY)
        ' This function takes the maximum and minimum x (chainage) and finds the max y
        ' and min y (level)
        Dim ipoint As Integer = UBound(vc)
        'STEP 1  Check with the start and finish points, and possibly a point in between
        'Using this as a rough guide.
        'Check the possible extreme positions - only useful in proj141 since
        'should be done in a newer routine
        Dim level As Double, grade As Double
        Dim ipNo As Integer, iptype As Integer, berror As Boolean
        With maxMin
            getLevel(.xMin, level, grade, ipNo, iptype, berror)
            If Not berror Then
                .yMin = Math.Min(.yMin, level)
                .yMax = Math.Max(.yMax, level)
            End If
            getLevel(.xMax, level, grade, ipNo, iptype, berror)
            If Not berror Then
                .yMin = Math.Min(.yMin, level)
                .yMax = Math.Max(.yMax, level)
            End If
            Dim loops As Double, x As Double
            For loops = .xMin To .xMax
                x = loops
                If x > .xMax Then Exit For
                getLevel(loops, level, grade, ipNo, iptype, berror)
                If Not berror Then
                    .yMin = Math.Min(.yMin, level)
                    .yMax = Math.Max(.yMax, level)
                End If
            Next
        End With
    End Sub


    ''' <summary>
    ''' For each interior IP with a curve over 1 mm, adds sections at the curve start, the IP and
    ''' the curve end, in that order.
    ''' </summary>
    Public Sub addVCToList(ByVal list As List(Of clsSection2))
        Dim numPoints As Integer, i As Integer, currentLength As Double
        Dim ass As clsSection2

        'Vertical Curve - switch off in old versions.
        numPoints = UBound(vc)
        For i = 2 To (numPoints - 1)
            If vc(i).vcLen > 0.001 Then
                currentLength = vc(i).chain - 0.5 * vc(i).vcLen
                ass = New clsSection2
                ass.gch.chainage = currentLength
                list.Add(ass)

            End If

            If vc(i).vcLen > 0.001 Then
                currentLength = vc(i).chain
                ass = New clsSection2
                ass.gch.chainage = currentLength
                list.Add(ass)

            End If


            If vc(i).vcLen > 0.001 Then
                currentLength = vc(i).chain + 0.5 * vc(i).vcLen
                ass = New clsSection2
                ass.gch.chainage = currentLength
                list.Add(ass)

            End If
        Next

    End Sub

    ''' <summary>
    ''' Ends each IP string with "|", the form breakString reads.
    ''' </summary>
    Public Function makeString() As String
        Dim stringStr() As String, datastring As String, i As Integer
        convertIPsstringout(stringStr)
        datastring = ""
        For i = 1 To UBound(stringStr)
            datastring = datastring & stringStr(i) & "|"
        Next
        Return datastring
    End Function

    Public Sub breakString(ByVal data As String)
        Dim intermediatestring() As String
        Dim stringarray() As String
        Dim i As Integer
        intermediatestring = Split(data, "|")
        ' Split gives a 0-based array. Entries move up one so that index 0 stays empty, as
        ' addIPsFromfILEsTRING expects.
        ReDim stringarray(UBound(intermediatestring) + 1)
        For i = 0 To UBound(intermediatestring)
            stringarray(i + 1) = intermediatestring(i)
        Next
        addIPsFromfILEsTRING(stringarray)
    End Sub

    ''' <summary>
    ''' Builds the profile as straight segments in ascending chainage for clash checks. For each IP
    ''' this is the tangent from the previous curve's end to this curve's start, then the curve as
    ''' vcPoints chords when longer than standardSpacing, else two chords through the IP. Curve
    ''' lengths of 1 mm or less count as zero. computeClashes reads the result, so this must run
    ''' first.
    ''' </summary>
    Public Sub computeVcAsLines(ByVal standardSpacing As Double, ByVal vcPoints As Integer)
        Dim i As Integer
        Dim ii As Integer
        Dim numVCSegments As Integer
        Dim iCount As Integer
        Dim BeginChainage As Double
        Dim EndChainage As Double
        Dim ending As Double
        Dim unused As Double, bError As Boolean, Temp As Double
        Dim vcASLine As clsVehicleShape0
        Dim distapart As Double
        Dim x As Double, y As Double

        VCAsLines = New List(Of clsVehicleShape0)
        'Add a section for each ip section
        numVCSegments = NumIp
        For i = 2 To numVCSegments
            vcASLine = New clsVehicleShape0
            With vcASLine
                Temp = vc(i - 1).vcLen
                If Temp <= 0.001 Then Temp = 0.0
                .x1 = vc(i - 1).chain + Temp * 0.5
                ' The literal 0 arguments bind to ByRef parameters, so VB passes temporaries and
                ' the ipNo and IPcType results are discarded.
                getLevel(.x1, .y1, unused, 0, 0, bError)

                Temp = vc(i).vcLen
                If Temp <= 0.001 Then Temp = 0.0
                .x2 = vc(i).chain - Temp * 0.5
                getLevel(.x2, .y2, unused, 0, 0, bError)

            End With
            VCAsLines.Add(vcASLine)
            If vc(i).vcLen > standardSpacing Then
                BeginChainage = vc(i).chain - vc(i).vcLen * 0.5
                distapart = vc(i).vcLen / vcPoints
                For ii = 1 To vcPoints
                    vcASLine = New clsVehicleShape0
                    With vcASLine
                        .x1 = BeginChainage
                        getLevel(.x1, .y1, unused, 0, 0, bError)

                        BeginChainage = BeginChainage + distapart
                        .x2 = BeginChainage
                        getLevel(.x2, .y2, unused, 0, 0, bError)

                    End With
                    VCAsLines.Add(vcASLine)
                Next


            Else
                Temp = vc(i).vcLen
                If Temp <= 0.001 Then Temp = 0.0
                If Temp > 0.0001 Then ' ignore zero length ip's i.e angle points.
                    vcASLine = New clsVehicleShape0
                    With vcASLine
                        .x1 = vc(i).chain - Temp * 0.5
                        getLevel(.x1, .y1, unused, 0, 0, bError)

                        .x2 = vc(i).chain
                        getLevel(.x2, .y2, unused, 0, 0, bError)

                    End With
                    VCAsLines.Add(vcASLine)
                    vcASLine = New clsVehicleShape0
                    With vcASLine
                        .x1 = vc(i).chain
                        getLevel(.x1, .y1, unused, 0, 0, bError)

                        .x2 = vc(i).chain + Temp * 0.5
                        getLevel(.x2, .y2, unused, 0, 0, bError)

                    End With
                    VCAsLines.Add(vcASLine)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Collects candidate back-wheel chainages: every IP, and every IP less half the wheelbase
    ''' where that lies past the start. Also curve ends and vcPoints steps along curves longer than
    ''' standardSpacing, plus a run every standardSpacing, at least 5 mm, from the first IP. The
    ''' list is sorted but may hold duplicates, which computeClashes drops within 5 mm.
    ''' </summary>
    Public Sub computeVehicleChainages(ByVal vehicleDataAndChainages As clsVehiclePositioning1, _
    ByVal standardSpacing As Double, ByVal vehicleWheelBase As Double, ByVal vcPoints As Integer)
        Dim ptsChaerage As New List(Of Double)
        Dim startChainage As Double
        Dim endChainage As Double
        Dim bTemp As Double
        Dim beginChainageVC As Double
        Dim EndChainageVC As Double
        Dim vcDrivePosn As Double
        Dim sss As clsMatrixOLD
        Dim i As Integer

        sss = New clsMatrixOLD
        startChainage = vc(1).chain
        endChainage = vc(NumIp).chain
        Dim dropValue As Double
        dropValue = startChainage
        If standardSpacing < 0.005 Then standardSpacing = 0.005
        vehicleDataAndChainages.clashChainageList = New List(Of clsVehiclePositioning0)
        Dim quickswing As New List(Of clsVehiclePositioning0)
        'Obtain a sorted list of the start and end ends of each vertical curve section.
        Dim halfWheelBase As Double = vehicleWheelBase / 2.0
        Dim temp As Double
        Dim vcPostn As clsVehiclePositioning0
        Dim temp5 As Double
        Dim temp6 As Double
        Dim tint2 As Integer
        For i = 1 To (NumIp)
            'for each section also add the chainage of each end
            ptsChaerage.Add(vc(i).chain)
            'Dont split the length of the vehicle - just add both ends
            temp5 = vc(i).chain - vehicleWheelBase / 2.0

            If temp5 > dropValue Then ptsChaerage.Add(temp5)
            If vc(i).vcLen > standardSpacing Then
                beginChainageVC = vc(i).chain - vc(i).vcLen * 0.5
                ptsChaerage.Add(beginChainageVC)
                EndChainageVC = beginChainageVC + vc(i).vcLen
                ptsChaerage.Add(EndChainageVC)
                temp6 = vc(i).vcLen / vcPoints
                beginChainageVC = beginChainageVC + temp6
                Do Until beginChainageVC > EndChainageVC
                    ptsChaerage.Add(beginChainageVC)
                    beginChainageVC = beginChainageVC + temp6
                Loop
            End If
        Next
        vcDrivePosn = vc(1).chain + standardSpacing
        Do Until vcDrivePosn > vc(NumIp).chain
            ptsChaerage.Add(vcDrivePosn)
            vcDrivePosn = vcDrivePosn + standardSpacing
        Loop

        ptsChaerage.Sort()
        vehicleDataAndChainages.rawChainageList = ptsChaerage

    End Sub

    ''' <summary>
    ''' Returns undefDbl when there are no IPs.
    ''' </summary>
    Public Function lastChainageValue() As Double
        If NumIp = 0 Then
            Return undefDbl
        Else
            Return vc(NumIp).chain
        End If
    End Function

    Public Function firstChainageValue() As Double
        If NumIp = 0 Then
            Return undefDbl
        Else
            Return vc(1).chain
        End If
    End Function

    ''' <summary>
    ''' Drives a vehicle along the profile at the positions from computeVehicleChainages. For each
    ''' position it sets wheel levels and tilts the vehicle about the back wheel. With checkClashes,
    ''' each crossing between a vehicle line and a profile segment is recorded. Needs
    ''' computeVcAsLines to have run.
    ''' </summary>
    Public Sub computeClashes(ByVal vehicleDataAndChainages As clsVehiclePositioning1, ByVal vehicleWheelBase As Double, _
    ByVal checkClashes As Boolean, ByVal saveVehicles As Boolean, ByVal saveEnvelope As Boolean)
        Dim ptsChaerage As List(Of Double)
        Dim startChainage As Double
        Dim bTemp As Double
        Dim beginChainageVC As Double
        Dim EndChainageVC As Double
        Dim vcDrivePosn As Double
        Dim sss As clsMatrixOLD
        Dim quickSwing As List(Of clsVehiclePositioning0)

        Dim temp As Double
        Dim vcPostn As clsVehiclePositioning0
        Dim temp2 As clsDriveClash
        Dim startChainage2 As Double
        Dim halfWheelBase As Double
        Dim endChainage As Double
        Dim temp5 As Double
        Dim temp6 As Double
        Dim clashX As Double
        Dim bError As Boolean

        Dim i As Integer, iItemp As Integer
        Dim iItemp3 As Integer
        Dim ii As Integer

        ptsChaerage = vehicleDataAndChainages.rawChainageList
        startChainage = vc(1).chain
        endChainage = vc(NumIp).chain
        halfWheelBase = vehicleWheelBase / 2.0

        sss = New clsMatrixOLD
        vehicleDataAndChainages.clashChainageList = New List(Of clsVehiclePositioning0)
        vehicleDataAndChainages.drawingShapes = New List(Of clsVehiclePositioning0)
        quickSwing = New List(Of clsVehiclePositioning0)

        'MUST BE SORTED BEFORE RUNNING MORE PROGRAM
        'so check for duplicate y values, then add data to the clash chainages list.

        Dim oldVal As Double = undefDbl
        Dim cc2 As Double = lastChainageValue()
        For Each v As Double In ptsChaerage
            ' Positions closer than 5 mm to the last kept one are dropped, and so are those whose
            ' front wheel would pass the last IP. This relies on the list being sorted.
            If v > (oldVal + 5.0# / 1000) Then  ' 0.005 chainage limit

                oldVal = v
                If v + vehicleWheelBase <= cc2 Then
                    vcPostn = New clsVehiclePositioning0
                    vcPostn.backWheel.chainage = v
                    quickSwing.Add(vcPostn)
                End If

            End If
        Next v
        For Each v As clsVehiclePositioning0 In quickSwing
            getLevel(v.backWheel.chainage, temp, bTemp, iItemp, iItemp3, bError)
            v.backWheel.level = temp
        Next

        If saveEnvelope Then
            For Each datas As clsVehicleShape0 In vehicleDataAndChainages.vehicle.lines
                datas.createSegments()
            Next
        End If

        For Each vtemp As clsVehiclePositioning0 In quickSwing
            vtemp.frontWheelFirstPass.chainage = vtemp.backWheel.chainage + vehicleWheelBase
            getLevel(vtemp.frontWheelFirstPass.chainage, temp, bTemp, iItemp, iItemp3, bError)
            vtemp.frontWheelFirstPass.level = temp
        Next
        Dim eps As Double
        Dim spaceError As Double
        ' The first front-wheel guess sits one wheelbase ahead horizontally, which on a grade is
        ' too far along the slope. One correction pulls it back by the excess when that exceeds 5
        ' mm. Example: wheelbase 4 on a 10% grade gives a rise of 0.4 and a slope distance of
        ' 4.01995, so the front wheel moves back 0.01995 to sit 3.98005 ahead.
        For Each vtemp As clsVehiclePositioning0 In quickSwing
            eps = myUtility.distance( _
            vtemp.backWheel.chainage, vtemp.backWheel.level, _
            vtemp.frontWheelFirstPass.chainage, vtemp.frontWheelFirstPass.level)
            spaceError = eps - vehicleWheelBase
            If Math.Abs(spaceError) > 5.0# / 1000 Then ' 5 mm tolerance code using points instead
                vtemp.frontWheel.chainage = _
                vtemp.frontWheelFirstPass.chainage - spaceError
                getLevel(vtemp.frontWheel.chainage, temp, bTemp, iItemp, iItemp3, bError)
                vtemp.frontWheel.level = temp
                eps = myUtility.distance( _
                vtemp.backWheel.chainage, vtemp.backWheel.level, _
                vtemp.frontWheel.chainage, vtemp.frontWheel.level)
                spaceError = eps - vehicleWheelBase
            Else
                vtemp.frontWheel.chainage = _
                vtemp.frontWheelFirstPass.chainage
                vtemp.frontWheel.level = _
                vtemp.frontWheelFirstPass.level
            End If


        Next
        Dim ptsChaerage4 As New List(Of Double)
        Dim ptsChaerage5 As Double
        Dim vcRotation As Double
        Dim vcClash As clsVehiclePositioning0
        For Each vCount As clsVehiclePositioning0 In quickSwing

            vCount.rotation = _
            myUtility.calcbearing(vCount.backWheel.chainage, vCount.backWheel.level, _
            vCount.frontWheel.chainage, vCount.frontWheel.level)

            sss.rotation = -(Math.PI / 2.0 - vCount.rotation)

            vehicleDataAndChainages.vehicle.rotateWheels(sss, _
            vCount.backWheel.chainage, vCount.backWheel.level)
            'This is OK
            vehicleDataAndChainages.vehicle.rotate(sss, _
            vCount.backWheel.chainage, vCount.backWheel.level)

            If saveEnvelope Then
                ptsChaerage4.Add(vCount.backWheel.chainage)
                For ii = 0 To vehicleDataAndChainages.vehicle.lines.Count - 1
                    ' Update for multi-segment lines
                    vehicleDataAndChainages.vehicle.lines(ii).updateSegments(vehicleDataAndChainages.vehicle.rotatedLines(ii))
                    ptsChaerage4.Add(vehicleDataAndChainages.vehicle.rotatedLines(ii).x1)
                    ptsChaerage4.Add(vehicleDataAndChainages.vehicle.rotatedLines(ii).x2)
                Next
            End If

            ' VCAsLines runs in ascending chainage, so lines before the vehicle's left chainage
            ' are skipped and the loop ends at the first line past its right chainage. One
            ' position can add several clash records, one per crossing.
            If checkClashes Then
                For Each vcElement As clsVehicleShape0 In VCAsLines
                    'if the current clash line does not pass through the clash envelope
                    If vcElement.x2 < vehicleDataAndChainages.vehicle.leftChainage Then
                        'Go to the next line
                    ElseIf vcElement.x1 > vehicleDataAndChainages.vehicle.rightCHainage Then
                        'we have passed beyonf the last clash line
                        Exit For
                    Else
                        'Now check for clashes
                        For Each vehicleShape As clsVehicleShape0 In vehicleDataAndChainages.vehicle.rotatedLines
                            If myUtility.LineIntersectPts(vcElement.x1, vcElement.y1, vcElement.x2, vcElement.y2, _
                            vehicleShape.x1, vehicleShape.y1, vehicleShape.x2, vehicleShape.y2, _
                            clashX, temp5, False, 0.0001) Then
                                'If the line is a short one then clash points will be about equal to end chainage
                                'and vgaule dofor the start chainage and the next.
                                'add the backwheel chainage to the vehcile position and
                                vcClash = New clsVehiclePositioning0
                                vehicleDataAndChainages.vehicle.cloneClashedVehicle(vcClash.rotatedVehicle)
                                vCount.backWheel.deepClone(vcClash.backWheel)
                                vCount.frontWheel.deepClone(vcClash.frontWheel)
                                vcClash.rotation = vCount.rotation
                                temp2 = New clsDriveClash
                                temp2.x = clashX
                                temp2.y = temp5
                                temp2.chainage = vCount.backWheel.chainage
                                vcClash.clashPoints.Add(temp2)
                                vehicleDataAndChainages.clashChainageList.Add(vcClash)

                            End If
                        Next

                    End If
                Next
            End If

            If saveVehicles Then
                vcClash = New clsVehiclePositioning0
                vehicleDataAndChainages.vehicle.cloneClashedVehicle(vcClash.rotatedVehicle)
                vCount.backWheel.deepClone(vcClash.backWheel)
                vCount.frontWheel.deepClone(vcClash.frontWheel)
                vcClash.rotation = vCount.rotation
                temp2 = New clsDriveClash
                temp2.x = clashX
                temp2.y = temp5
                temp2.chainage = vCount.backWheel.chainage
                vcClash.clashPoints.Add(temp2)

                vehicleDataAndChainages.drawingShapes.Add(vcClash)
            End If

        Next vCount

        Dim levels As List(Of clsVCChainages)
        levels = New List(Of clsVCChainages)
        Dim levelsDatum As clsVCChainages
        Dim computedLevel As Double
        Dim chain As Double

        ' For each sampled chainage, finds the lowest level of any vehicle line there. Entries at
        ' 100000000 or more, including any still at largeNum, are dropped.
        If saveEnvelope Then
            For Each v2 As clsVehicleShape0 In vehicleDataAndChainages.vehicle.lines
                v2.sortSegments()
            Next
            ptsChaerage4.Sort()
            For Each datum As Double In ptsChaerage4
                ' For each chainage find the minimum level
                levelsDatum = New clsVCChainages
                levelsDatum.chainage = datum
                levelsDatum.level = largeNum
                For Each v3 As clsVehicleShape0 In vehicleDataAndChainages.vehicle.lines
                    computedLevel = v3.returnMinimumLevelAtChainage(datum)
                    levelsDatum.level = Math.Min(levelsDatum.level, computedLevel)
                Next
                If levelsDatum.level < 100000000 Then levels.Add(levelsDatum)


            Next

            vehicleDataAndChainages.minLevels = levels
        Else
            vehicleDataAndChainages.minLevels = New List(Of clsVCChainages)
        End If
    End Sub

    ''' <summary>
    ''' Returns False for end IPs, which have no curve, and leaves isSag unchanged. Otherwise
    ''' returns True, with isSag True when the grade increases across the IP. Example: g1 = -0.02
    ''' and g2 = 0.03 is a sag.
    ''' </summary>
    Public Function ipType(ByVal ipNo As Integer, ByRef isSag As Boolean) As Boolean
        Dim deltaG As Double
        Dim bError, ch, lev, g1, g2, len As Double, bErr As Boolean
        Dim temp As Integer
        ' returns true on error etc.
        ' isSag = true if vc is a sag
        If ipNo <= 1 Then Return False
        If ipNo >= NumIp Then Return False
        getIP(ipNo, ch, lev, len, temp, g1, g2)

        deltaG = g2 - g1
        If deltaG > 0.0# Then
            isSag = True
        Else
            isSag = False
        End If

        Return True
    End Function

    ''' <summary>
    ''' offset is a chainage along the profile. Returns True when getLevel found a level.
    ''' </summary>
    Public Function FindLevelOnSection(ByRef offset As Double, ByRef level As Double, ByRef offsetHere As Integer) As Boolean Implements IUSClipData.FindLevelOnSection
        'Inherited from interface level
        Dim grade As Double
        Dim ipNo As Integer
        Dim IPcType As Integer
        Dim bError As Boolean

        'Returns the level (if they exists at a given chainage
        'otherwise returns the start and end levels.
        'The routine must be adjusted to include the possibility
        'of more than 1 level returned.

        ' Return true if level ok
        getLevel(offset, level, grade, ipNo, IPcType, bError)
        If bError Then
            Return False
        Else
            Return True
        End If

    End Function

    Public Function FindLevelOnSection(ByRef offset As Double, ByRef level As Double, _
    ByRef code1 As String, ByRef code2 As String) As Boolean Implements IUSClipData.FindLevelOnSection
        'Inherited from interface level
        Dim grade As Double
        Dim ipNo As Integer
        Dim IPcType As Integer
        Dim bError As Boolean
        'Returns the level (if they exists at a given chainage
        'otherwise returns the start and end levels.
        'The routine must be adjusted to include the possibility
        'of more than 1 level returned.

        'the VC controls the intersects with itself.
        'codes are not meaningful.
        ' Return true if level ok
        getLevel(offset, level, grade, ipNo, IPcType, bError)
        If bError Then
            Return False
        Else
            Return True
        End If


    End Function


    ''' <summary>
    ''' Adds chainages where a horizontal line at level crosses the profile between leftxval and
    ''' rightxval. Reads plotList, so createElementList must have run since the last edit.
    ''' </summary>
    Public Sub intersect(ByVal leftxval As Double, ByVal rightxval As Double, ByVal level As Double, ByVal intersects As List(Of Double)) Implements IUSClipData.intersect
        'In future it would be nice for this procedure to live in clsACW if possible.
        ' This was done to make the filtering process easier.
        'Intersections are added to the parameer list intersects by this procedure.
        Dim x As Double, y As Double
        For Each v As IprofilePlotElements In plotList
            If leftxval > v.endChainage Or rightxval < v.startChainage Then
                'DO not plot the intersect - is outside the range of the vcElement
            Else
                If TypeOf v Is clsFrmVCElementTangent Then
                    Dim tan As clsFrmVCElementTangent
                    tan = CType(v, clsFrmVCElementTangent)
                    With tan
                        If myUtility.LineIntersectPts(.x1, .y1, .x2, .y2, leftxval, level, rightxval, level, x, y, False, _
                        0.001) Then

                            intersects.Add(x)
                        End If
                    End With
                ElseIf TypeOf v Is clsFrmVCElementVC Then
                    Dim vc As clsFrmVCElementVC
                    vc = CType(v, clsFrmVCElementVC)
                    With vc
                        clsACW.lineIntersectParabola(.vcA, .vcB, .vcC, 0, level, leftxval, .ipChainage, rightxval, intersects)
                    End With
                End If
            End If
        Next

    End Sub

    Public Sub plotschematic(ByVal leftLimit As Double, ByVal rightLimit As Double, ByVal xscale As Double, ByVal lowy As Double, ByVal highy As Double, ByVal textoffset As Double, ByVal plotobject As clsMyObjectCollection, ByVal data As clsFrmProfVCSchematic25Data)
        Dim left As Double, Right As Double
        Dim top As Double, bottom As Double
        For Each v As IprofilePlotElements In plotList
            If TypeOf v Is clsFrmVCElementTangent Then
                Dim Temp1 As clsFrmVCElementTangent
                Dim temp2 As clsFrmVCElementTangent
                Temp1 = CType(v, clsFrmVCElementTangent)
                temp2 = Temp1
                If clip(Temp1, leftLimit, rightLimit, left, Right, top, bottom) Then
                    Temp1.plotToSchematic(xscale, leftLimit, left, top, lowy, highy, textoffset, plotobject, data)
                End If
                temp2 = Nothing
            ElseIf TypeOf v Is clsFrmVCElementVC Then
                Dim VC As clsFrmVCElementVC
                Dim vc2 As clsFrmVCElementVC
                VC = CType(v, clsFrmVCElementVC)
                vc2 = VC
                Dim levelAtStart As Double, grade As Double, ipNo As Integer, IPcType As Integer, berror As Boolean, levelAtIP As Double
                If clip(vc2.startCh, vc2.endCh, leftLimit, rightLimit, left, top) Then
                    getLevel(vc2.startCh, levelAtStart, grade, ipNo, IPcType, berror)
                    getLevel(vc2.ipChainage, levelAtIP, grade, ipNo, IPcType, berror)
                    ' A curve is flagged as a sag when the grade increases across it.
                    If vc2.acg > 0 Then
                        'It is a sag
                        VC.isSag = True
                    Else
                        VC.isSag = False
                    End If

                    VC.plotToSchematic(xscale, leftLimit, left, top, lowy, highy, textoffset, plotobject, data)
                End If
                vc2 = Nothing
            End If
        Next

    End Sub

    Public Function leftMostOffset() As Double Implements IUSClipData.leftMostOffset

        'returns the far left chainage for the given curve limit.
        leftMostOffset = vc(1).chain
    End Function

    Public Function rightMostOffset() As Double Implements IUSClipData.rightMostOffset

        'returns the far right chainage of the given curve limit.
        rightMostOffset = vc(NumIp).chain
    End Function

    ''' <summary>
    ''' Rebuilds plotList as alternating tangents and curves in chainage order. The first and last
    ''' IP curves, and any curve of 1 mm or less, count as zero length. Example: IPs at 0, 100
    ''' (length 40) and 200 give a tangent from 0 to 80, a curve from 80 to 120 and a tangent from
    ''' 120 to 200.
    ''' </summary>
    Public Sub createElementList()
        'Normally called after dataupdate at which point the list that represents curve
        'list is no longer valid and must be regenerated by this sub.
        plotList = New List(Of IprofilePlotElements)
        Dim ch1 As Double, chainage As Double, level As Double, bError As Boolean
        Dim grade1 As Double, ipNo As Integer, IPcType As Integer, cl As Double
        Dim level1 As Double, grade As Double, length As Double, start1 As Double, end1 As Double
        Dim i As Integer
        For i = 2 To NumIp
            getIP(i - 1, ch1, level1, cl)
            If i = 2 Or cl <= 0.001 Then

                cl = 0.0#
            End If
            getIP(i, chainage, level, length)
            If i = NumIp Or length <= 0.001 Then
                length = 0.0#
            End If

            Dim temp As New clsFrmVCElementTangent
            plotList.Add(temp)
            start1 = ch1 + cl * 0.5
            end1 = chainage - length * 0.5
            temp.x1 = start1
            temp.x2 = end1
            getLevel(start1, level1, grade, ipNo, IPcType, bError)
            temp.y1 = level1
            getLevel(end1, level1, grade1, ipNo, IPcType, bError)
            temp.y2 = level1
            If length > 0.001 Then
                Dim temp2 As New clsFrmVCElementVC
                temp2.curveLength = length
                plotList.Add(temp2)
                temp2.startCh = end1
                getLevel(temp2.startCh, level1, grade, ipNo, IPcType, bError)
                temp2.endCh = chainage + length * 0.5
                getLevel(temp2.endCh, level1, grade1, ipNo, IPcType, bError)
                Dim dist As Double
                dist = length * 0.5
                If dist < 0.0006 Then dist = 0.0005
                temp2.acg = grade1 - grade
                'The parabola coefficients of this curve are left in a, B by getLevel
                Dim midGrade As Double = (grade + grade1) * 0.5
                Dim vcCValue As Double
                ' vcA and vcC use the fields a and B left by whichever getLevel call last resolved
                ' a curve, so the getLevel calls above must stay before this point.
                Dim vcAValue As Double = (grade1 - B) / (2.0 * dist)
                vcCValue = level1 - a * dist * dist - B * dist

                temp2.vcA = vcAValue
                temp2.vcB = midGrade
                temp2.vcC = vcCValue
                temp2.ipChainage = chainage
                temp2.ipLevel = level
            End If
        Next
    End Sub

    Public Sub DummyHolder() Implements IRoadSUrface.DummyHolder

    End Sub

End Class

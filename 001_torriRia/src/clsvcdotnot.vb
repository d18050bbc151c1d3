' Holds a vertical road profile as a 1-based array of intersection points (IPs). Each IP has a
' chainage, a level and the length of a symmetric parabolic vertical curve centred on it, and the
' class answers level and grade queries at any chainage. Editing methods keep the IPs sorted by
' chainage and keep startChain and endChain equal to the first and last IP. They also set
' CurrentIP to 0 so the next Getlevel rebuilds its cached parabola, and raise affectedRange with
' the chainage span that needs redrawing. Getlevel caches the zone it last hit, with its grades
' and the coefficients a, B and c, and VCCalc reuses that cache. On top of the same array sit an
' undo stack and a single temp snapshot built from array copies, text and record import and
' export, grid reading and writing, and Eyeshot drawing. A vehicle clearance check also uses it,
' and needs computeVcAsLines and computeVehicleChainages to run before computeClashes.
Option Compare Text

Imports devDept.Eyeshot
Imports devDept.Eyeshot.Entities
Imports RoadsDrainsCommunicator
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Implements IVGEDisplay, so a viewer can ask the profile for extents, levels at a chainage and
''' line drawing. The four drawing flags further down are plain stored properties.
''' </summary>
Public Class clsvcdotnot
    Implements IVGEDisplay
    Private Declare Function GetTickCount Lib "kernel32" () As Integer
    ''' <summary>
    ''' Set to Now by changed() and by most edits, loads and deletes, so it holds the time of the
    ''' latest change to the IPs.
    ''' </summary>
    Public dateAndTime As DateTime
    ''' <summary>
    ''' One IP. ipChainage and ipLevel locate the grade intersection, and vcLen is the full curve
    ''' length, running from ipChainage - vcLen/2 to ipChainage + vcLen/2. In this class
    ''' IPProtection is set to 3 by manual edits, 99 marks a grid row that had no level, and -999 is
    ''' reset to 0 by fixC3dIPNumbers. An ipSaved of 1 blocks deletion. deleteFlag is scratch space
    ''' for the range deletes. vcID is an identity that AddIP can carry over from a deleted record
    ''' through oldVCID.
    ''' </summary>
    Private Structure vcRec
        Dim ipChainage As Double
        Dim ipLevel As Double
        Dim vcLen As Double
        Dim IPProtection As Integer
        Dim ipSaved As Integer
        Dim deleteFlag As Integer
        Dim vcID As Integer
    End Structure
    ''' <summary>
    ''' Snapshot of the whole profile used by the undo stack and by makeTempCopy. vc is an
    ''' independent copy made with VB6.CopyArray, so later edits do not reach it.
    ''' </summary>
    Private Structure vcUndo
        Dim vc() As vcRec
        Dim NumIp As Integer
        Dim startChain As Double
        Dim endChain As Double
    End Structure
    ''' <summary>
    ''' Cap on stored undo states, set to 20 in Class_Initialize_Renamed.
    ''' </summary>
    Private maxUndo As Integer
    ''' <summary>
    ''' When True, addUndo returns at once. Batch rebuilds set it around their repeated AddIP calls,
    ''' so those calls push no undo states.
    ''' </summary>
    Private ignoreUndoSave As Boolean
    ''' <summary>
    ''' Raised with the chainage span whose levels may have changed. Undo and redo raise undefDbl to
    ''' largeNum, meaning the whole profile.
    ''' </summary>
    Public Event affectedRange(ByVal startCh As Double, ByVal endCh As Double)
    ''' <summary>
    ''' When True, ChangeHeight and MoveIP copy the level of whichever end IP was edited onto the
    ''' other end, so the first and last levels stay equal.
    ''' </summary>
    Public alignmentIsClosed As Boolean
    ''' <summary>
    ''' Chords of the profile built by computeVcAsLines in ascending chainage order. computeClashes
    ''' depends on that order to skip early chords and to stop at the first chord past the vehicle.
    ''' </summary>
    Private VCAsLines As List(Of clsVehicleShape0)
    ''' <summary>
    ''' Source of new vcIDs. It is incremented every time an IP needs a fresh identity.
    ''' </summary>
    Public ipCOunter As Integer
    ''' <summary>
    ''' Adds three vcStartEnd sections for every interior IP with a real curve (vcLen &gt; 0.001):
    ''' at the curve start, at the IP and at the curve end. For example, an IP at 100 with vcLen 40
    ''' gives sections at 80, 100 and 120. The first and last IPs are never visited, because the
    ''' loop runs from 2 to UBound(vc) - 1.
    ''' </summary>
    Public Sub addVCToList(ByVal list As List(Of clsSection2))
        Dim chain As Double
        Dim crs2 As clsSection2
        For i = 2 To UBound(vc) - 1
            If vc(i).vcLen > 0.001 Then
                chain = vc(i).ipChainage - 0.5 * vc(i).vcLen
                crs2 = New clsSection2
                crs2.sectionType = CrossSectionTypeEnum.vcStartEnd
                crs2.gch.chainage = chain
                list.Add(crs2)
            End If
            If vc(i).vcLen > 0.001 Then
                chain = vc(i).ipChainage
                crs2 = New clsSection2
                crs2.gch.chainage = chain
                crs2.sectionType = CrossSectionTypeEnum.vcStartEnd
                list.Add(crs2)
            End If
            If vc(i).vcLen > 0.001 Then
                chain = vc(i).ipChainage + 0.5 * vc(i).vcLen
                crs2 = New clsSection2
                crs2.sectionType = CrossSectionTypeEnum.vcStartEnd
                crs2.gch.chainage = chain
                list.Add(crs2)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Rewrites one grid row per IP: chainage, level, curve length, grades in percent and the
    ''' height difference to the next IP. When useMin is set it also flags rows whose curve is
    ''' shorter than minlen(i). The selected cell is saved before clearFlex and restored at the end.
    ''' </summary>
    Public Sub writeToVCGridFlex(ByVal flex As DataGridView, ByVal minlen() As Double, ByVal useMin As Boolean)
        Dim row As Integer
        Dim ch As Double
        Dim level As Double
        Dim levelNext As Double
        Dim length As Double
        Dim prot As Integer
        Dim revGrade As Double
        Dim grade As Double
        Dim robinCode As Integer
        Dim bError As Boolean
        Dim flexrow As Integer
        Dim flexCol As Integer
        row = -1
        If IsNothing(flex.CurrentCell) = False Then
            flexrow = flex.CurrentCell.RowIndex
            flexCol = flex.CurrentCell.ColumnIndex
        Else
            flexrow = 0
            flexCol = 0
        End If
        clearFlex(flex, False)
        For i = 1 To getNumIps
            row = row + 1
            Call addrowtoflexIfNeeded(row, flex)
            ' Reads the next IP first, only to keep its level in levelNext. The call for IP i that
            ' follows then overwrites ch, length, prot and the grades, so the two calls must stay
            ' in this order.
            If i <> getNumIps Then GetIP(i + 1, ch, levelNext, length, prot, revGrade, grade)
            GetIP(i, ch, level, length, prot, revGrade, grade)
            With flex
                .Rows(row).Cells("colDistA").Value = Trim(myUtility.fPbFormat(ch, 10, 3))
                .Rows(row).Cells("colLevelA").Value = Trim(myUtility.fPbFormat(level, 10, 3))
                .Rows(row).Cells("colVCLengthA").Value = Trim(myUtility.fPbFormat(length, 10, 3))
                ' The end IPs get undefDbl (-1e30) from GetIP, which is below testDbl, so their
                ' grade cells stay blank. grade is the outgoing grade times 100. revGrade is the
                ' incoming grade, shown negated: an incoming 0.02 displays as -2.00000.
                If grade > testDbl Then
                    .Rows(row).Cells("colGradeA").Value = Trim(myUtility.fPbFormat(grade * 100#, 10, 5))
                Else
                    .Rows(row).Cells("colGradeA").Value = ""
                End If
                If revGrade > testDbl Then
                    .Rows(row).Cells("colRevGradeA").Value = Trim(myUtility.fPbFormat(-revGrade * 100#, 10, 5))
                Else
                    .Rows(row).Cells("colRevGradeA").Value = ""
                End If
                If i = getNumIps Then
                    .Rows(row).Cells("colHtDiffA").Value = ""
                Else
                    ' Level rise to the next IP. It is left blank on the last row because there is
                    ' no next IP.
                    .Rows(row).Cells("colHtDiffA").Value = Trim(myUtility.fPbFormat(levelNext - level, 10, 5))
                End If
                ' The status icon is loaded from the common folder. A missing or unreadable image
                ' is swallowed, which leaves the cell unchanged.
                Try
                    .Rows(row).Cells("checkVC").Value = Image.FromFile(zdat.filePaths.commonFolder & "Visualisation\Ribbon\statusOK.png")
                Catch ex As Exception

                End Try
                Dim bInValid As Boolean = False
                ' The minimum-length check applies only to interior IPs, with minlen indexed by IP
                ' number. A minimum that formats as "Infinity" is shown as "-" and always marks
                ' the row invalid.
                If useMin = True Then
                    If i <> 1 And i <> getNumIps Then
                        If minlen(i) > 0.0001 Then
                            .Rows(row).Cells("colMinVC").Value = Trim(myUtility.fPbFormat(minlen(i), 10, 3))
                            If .Rows(row).Cells("colMinVC").Value = "Infinity" Then
                                .Rows(row).Cells("colMinVC").Value = "-"
                                bInValid = True
                            End If
                        End If

                        ' A row is invalid when the required minimum exceeds the actual curve
                        ' length. It then gets the invalid icon and a light blue background.
                        ' Otherwise it is reset to the OK icon and white, so stale colouring from
                        ' an earlier call is cleared.
                        If minlen(i) > length Or bInValid = True Then
                            Try
                                .Rows(row).Cells("checkVC").Value = Image.FromFile(zdat.filePaths.commonFolder & "Visualisation\Ribbon\statusInvalid.png")
                            Catch ex As Exception

                            End Try
                            .Rows(row).DefaultCellStyle.BackColor = Color.LightBlue
                        Else
                            Try
                                .Rows(row).Cells("checkVC").Value = Image.FromFile(zdat.filePaths.commonFolder & "Visualisation\Ribbon\statusOK.png")
                            Catch ex As Exception

                            End Try
                            .Rows(row).DefaultCellStyle.BackColor = Color.White
                        End If
                    End If
                End If
            End With
        Next
        ' Gives the row after the last IP the blank icon. If that row does not exist, the indexing
        ' exception is caught and ignored.
        Try
            flex.Rows(row + 1).Cells("checkVC").Value = Image.FromFile(zdat.filePaths.commonFolder & "Visualisation\Ribbon\Blank.png")
        Catch ex As Exception

        End Try
        flex.CurrentCell = flex.Rows(flexrow).Cells(flexCol)
    End Sub
    ''' <summary>
    ''' Moves a rigid vehicle along the profile. At each candidate chainage from rawChainageList,
    ''' the back wheel sits on the profile and the front wheel is placed one wheelbase away along
    ''' the chord. The outline is rotated to that chord and tested against VCAsLines. Depending on
    ''' the flags it collects the clashing positions, every position, and an envelope of the lowest
    ''' vehicle level per chainage. VCAsLines must already be built by computeVcAsLines.
    ''' </summary>
    Public Sub computeClashes(ByVal vehicleDataAndChainages As clsVehiclePositioning1,
                              ByVal vehicleWheelBase As Double,
                              ByVal checkClashes As Boolean,
                              ByVal saveVehicles As Boolean,
                              ByVal saveEnvelope As Boolean)
        Dim chainages As List(Of Double)
        chainages = vehicleDataAndChainages.rawChainageList
        Dim startCh As Double
        Dim endCh As Double
        startCh = vc(1).ipChainage
        endCh = vc(NumIp).ipChainage
        Dim offsetChainage As Double
        Dim theta As Double
        Dim vehicleHalfBase As Double
        vehicleHalfBase = vehicleWheelBase * 0.5
        Dim backX As Double
        Dim backY As Double
        Dim bGrade As Double
        Dim backTrueGrade As Double
        Dim frontX As Double
        Dim frontY As Double
        Dim fGrade As Double
        Dim frontTrueGrade As Double
        Dim USectionNo As Integer
        Dim bSectionNo As Integer
        Dim dError As Boolean
        Dim rName As String

        Dim trans As clsMatrixOLD
        trans = New clsMatrixOLD
        vehicleDataAndChainages.clashChainageList = New List(Of clsVehiclePositioning0)
        vehicleDataAndChainages.drawingShapes = New List(Of clsVehiclePositioning0)
        Dim uniqueChainages As List(Of clsVehiclePositioning0)
        uniqueChainages = New List(Of clsVehiclePositioning0)
        Dim lasCh As Double
        Dim newPoint As clsVehiclePositioning0
        lasCh = undefDbl
        Dim ch As Double
        Dim lastch As Double
        lastch = lastChainageValue()
        For Each ch In chainages
            ' Thins the sorted list so kept chainages are more than 0.005 apart. For example,
            ' 10.000, 10.003 and 10.010 keep 10.000 and 10.010. This assumes ascending input,
            ' which computeVehicleChainages gives by sorting.
            If ch > lasCh + 0.005 Then
                lasCh = ch
                If ch + vehicleWheelBase <= lastch Then
                    newPoint = New clsVehiclePositioning0
                    newPoint.backWheel.chainage = ch
                    uniqueChainages.Add(newPoint)
                End If
            End If
        Next
        For Each point As clsVehiclePositioning0 In uniqueChainages
            Getlevel(point.backWheel.chainage, backY, backTrueGrade, bSectionNo, USectionNo, dError)
            point.backWheel.level = backY
        Next
        ' Segment lists are created once before any position is processed, so updateSegments can
        ' add to them for every position.
        If saveEnvelope = True Then
            For Each vehicle As clsVehicleShape0 In vehicleDataAndChainages.vehicle.lines

                vehicle.createSegments()
            Next
        End If
        ' First guess for the front wheel: a full wheelbase further along in chainage, ignoring
        ' slope.
        For Each point As clsVehiclePositioning0 In uniqueChainages
            point.frontWheelFirstPass.chainage = point.backWheel.chainage + vehicleWheelBase
            Getlevel(point.frontWheelFirstPass.chainage, frontY, frontTrueGrade, bSectionNo, USectionNo, dError)
            point.frontWheelFirstPass.level = frontY
        Next
        Dim dist As Double
        Dim delta As Double
        ' On a grade, the chord from back to front wheel is longer than the wheelbase, so the
        ' front wheel is pulled back by the excess once. Example: wheelbase 6 on a 10% grade gives
        ' a chord of about 6.0299, so delta is 0.0299 and the front wheel moves to back + 5.9701.
        ' Differences within 0.005 keep the first guess.
        For Each point As clsVehiclePositioning0 In uniqueChainages
            dist = myUtility.distance(point.backWheel.chainage, point.backWheel.level, point.frontWheelFirstPass.chainage, point.frontWheelFirstPass.level)
            delta = dist - vehicleWheelBase
            If Math.Abs(delta) > 0.005 Then
                point.frontWheel.chainage = point.frontWheelFirstPass.chainage - delta
                Getlevel(point.frontWheel.chainage, frontY, frontTrueGrade, USectionNo, bSectionNo, dError)
                point.frontWheel.level = frontY
                dist = myUtility.distance(point.backWheel.chainage, point.backWheel.level, point.frontWheel.chainage, point.frontWheel.level)
                delta = dist - vehicleWheelBase
            Else
                point.frontWheel.chainage = point.frontWheelFirstPass.chainage
                point.frontWheel.level = point.frontWheelFirstPass.level
            End If


        Next

        Dim keepChainage As List(Of Double)
        keepChainage = New List(Of Double)
        Dim rotatedChainage As Double
        Dim rotatedLevel As Double
        For Each point As clsVehiclePositioning0 In uniqueChainages
            ' The bearing from back wheel to front wheel becomes the matrix rotation -(pi/2 -
            ' bearing). The wheels and the outline are then rotated about the back wheel position.
            point.rotation = myUtility.calcbearing(point.backWheel.chainage, point.backWheel.level, point.frontWheel.chainage, point.frontWheel.level)
            trans.rotation = -((Math.PI / 2) - point.rotation)
            vehicleDataAndChainages.vehicle.rotateWheels(trans, point.backWheel.chainage, point.backWheel.level)
            vehicleDataAndChainages.vehicle.rotate(trans, point.backWheel.chainage, point.backWheel.level)
            ' For the envelope, records the back-wheel chainage and both end chainages of every
            ' rotated outline line. The envelope is later sampled at each of these chainages.
            If saveEnvelope = True Then
                keepChainage.Add(point.backWheel.chainage)
                For i = 0 To vehicleDataAndChainages.vehicle.lines.Count - 1
                    vehicleDataAndChainages.vehicle.lines.Item(i).updateSegments(vehicleDataAndChainages.vehicle.rotatedLines(i))
                    keepChainage.Add(vehicleDataAndChainages.vehicle.rotatedLines(i).x1)
                    keepChainage.Add(vehicleDataAndChainages.vehicle.rotatedLines(i).x2)
                Next
            End If

            ' VCAsLines is in ascending chainage order. Chords that end before the vehicle's left
            ' chainage are skipped, and the first chord that starts beyond its right chainage ends
            ' the scan. Every intersecting chord and outline pair adds its own copy of the
            ' vehicle, so one position can add several entries to clashChainageList.
            If checkClashes = True Then
                For Each uline As clsVehicleShape0 In VCAsLines
                    If uline.x2 < vehicleDataAndChainages.vehicle.leftChainage Then
                        Continue For
                    ElseIf uline.x1 > vehicleDataAndChainages.vehicle.rightCHainage Then
                        Exit For
                    End If
                    For Each vline As clsVehicleShape0 In vehicleDataAndChainages.vehicle.rotatedLines
                        If myUtility.LineIntersectPts(uline.x1, uline.y1, uline.x2, uline.y2, vline.x1, vline.y1, vline.x2, vline.y2,
                            rotatedChainage, rotatedLevel, False, 0.0001) Then
                            Dim newVehicle As clsVehiclePositioning0
                            newVehicle = New clsVehiclePositioning0
                            vehicleDataAndChainages.vehicle.cloneClashedVehicle(newVehicle.rotatedVehicle)
                            point.backWheel.deepClone(newVehicle.backWheel)
                            point.frontWheel.deepClone(newVehicle.frontWheel)
                            newVehicle.rotation = point.rotation
                            Dim newPt As clsDriveClash
                            newPt = New clsDriveClash

                            newPt.x = rotatedChainage
                            newPt.y = rotatedLevel
                            newPt.chainage = point.backWheel.chainage
                            newVehicle.clashPoints.Add(newPt)
                            vehicleDataAndChainages.clashChainageList.Add(newVehicle)
                        End If
                    Next
                Next
            End If

            ' Stores a copy of the vehicle at every position, whether or not it clashed, for
            ' drawing.
            If saveVehicles Then
                Dim newVehicle As clsVehiclePositioning0
                newVehicle = New clsVehiclePositioning0
                vehicleDataAndChainages.vehicle.cloneClashedVehicle(newVehicle.rotatedVehicle)
                point.backWheel.deepClone(newVehicle.backWheel)
                point.frontWheel.deepClone(newVehicle.frontWheel)
                newVehicle.rotation = point.rotation
                Dim newPt As clsDriveClash
                newPt = New clsDriveClash

                newPt.x = rotatedChainage
                newPt.y = rotatedLevel
                newPt.chainage = point.backWheel.chainage
                newVehicle.clashPoints.Add(newPt)
                vehicleDataAndChainages.drawingShapes.Add(newVehicle)
            End If
        Next


        Dim minChainage As clsVCChainages
        Dim minChainages As List(Of clsVCChainages)
        minChainages = New List(Of clsVCChainages)
        ' Envelope: after sorting the segments and the recorded chainages, each chainage takes the
        ' lowest level any outline line reports there. A level still at or above 1e8 means no line
        ' covered the chainage, and such points are dropped. So are chainages outside the first to
        ' last IP, with 0.0001 slack.
        If saveEnvelope = True Then
            For Each vehicle As clsVehicleShape0 In vehicleDataAndChainages.vehicle.lines
                vehicle.sortSegments()
            Next
            keepChainage.Sort()
            Dim maxLev As Double
            For Each orgchainage In keepChainage
                minChainage = New clsVCChainages
                minChainage.chainage = orgchainage
                minChainage.level = largeNum
                For Each vehicle As clsVehicleShape0 In vehicleDataAndChainages.vehicle.lines
                    maxLev = vehicle.returnMinimumLevelAtChainage(orgchainage)
                    minChainage.level = Math.Min(minChainage.level, maxLev)
                Next
                If minChainage.level < 1E+08 Then
                    If minChainage.chainage >= startCh - 0.0001 And minChainage.chainage <= endCh + 0.0001 Then
                        minChainages.Add(minChainage)
                    End If
                End If
            Next
            vehicleDataAndChainages.minLevels = minChainages
        Else
            vehicleDataAndChainages.minLevels = New List(Of clsVCChainages)
        End If

    End Sub
    ''' <summary>
    ''' Builds the sorted candidate back-wheel chainages for computeClashes. They are each IP
    ''' chainage, each IP chainage minus half the wheelbase (when after the start), and the start,
    ''' end and vcPoints subdivisions of every curve longer than standardSpacing. A regular grid
    ''' every standardSpacing from the first IP is added too. Example: an IP at 100 with vcLen 20
    ''' and vcPoints 4 adds 90, 110, 95, 100, 105 and 110. Duplicates are left for computeClashes to
    ''' thin.
    ''' </summary>
    Public Sub computeVehicleChainages(ByVal vehicleDataAndChainages As clsVehiclePositioning1,
                                       ByVal standardSpacing As Double,
                                       ByVal vehicleWheelBase As Double,
                                       ByVal vcPoints As Integer)
        Dim chainages As List(Of Double)
        chainages = New List(Of Double)
        Dim startCh As Double
        Dim endCh As Double
        startCh = vc(1).ipChainage
        endCh = vc(NumIp).ipChainage
        Dim offsetChainage As Double
        Dim theta As Double
        Dim vehicleHalfBase As Double
        vehicleHalfBase = vehicleWheelBase * 0.5
        Dim backX As Double
        Dim backY As Double
        Dim bGrade As Double
        Dim backTrueGrade As Double
        Dim frontX As Double
        Dim frontY As Double
        Dim fGrade As Double
        Dim frontTrueGrade As Double
        Dim USectionNo As Integer
        Dim bSectionNo As Integer
        Dim dError As Boolean
        Dim rName As String
        Dim ch As Double
        Dim inChainage As Double
        Dim outChainage As Double
        Dim increment As Double
        Dim trans As clsMatrixOLD
        trans = New clsMatrixOLD
        ' A floor of 0.005 keeps the regular-grid loop below from stepping by zero or a negative
        ' amount.
        If standardSpacing < 0.005 Then standardSpacing = 0.005
        vehicleDataAndChainages.clashChainageList = New List(Of clsVehiclePositioning0)
        Dim uniqueChainages As List(Of clsVehiclePositioning0)
        uniqueChainages = New List(Of clsVehiclePositioning0)
        Dim newPoint As clsVehiclePositioning0
        For i = 1 To NumIp
            chainages.Add(vc(i).ipChainage)
            ch = vc(i).ipChainage - vehicleWheelBase * 0.5
            If ch > startCh Then chainages.Add(ch)
            If vc(i).vcLen > standardSpacing Then
                inChainage = vc(i).ipChainage - vc(i).vcLen * 0.5
                chainages.Add(inChainage)
                outChainage = inChainage + vc(i).vcLen
                chainages.Add(outChainage)
                ' With vcPoints 0 the division gives an infinite increment, so only the curve ends
                ' are added.
                increment = vc(i).vcLen / vcPoints
                inChainage = inChainage + increment
                While inChainage <= outChainage
                    chainages.Add(inChainage)
                    inChainage = inChainage + increment
                End While
            End If
        Next
        inChainage = vc(1).ipChainage + standardSpacing
        outChainage = vc(NumIp).ipChainage
        While inChainage <= outChainage
            chainages.Add(inChainage)
            inChainage = inChainage + standardSpacing
        End While
        chainages.Sort()

        vehicleDataAndChainages.rawChainageList = chainages


    End Sub
    ''' <summary>
    ''' Emits one line per array slot from 1 to UBound(vc). Each line holds the fixed leading value
    ''' 5000, then chainage, level and curve length in "G17" format, which round-trips a Double
    ''' exactly.
    ''' </summary>
    Public Sub vcforchecking(ByVal output As List(Of String))
        Dim sb As System.Text.StringBuilder
        For i = 1 To UBound(vc)
            sb = New System.Text.StringBuilder

            appendItem(sb, 5000)
            appendItem(sb, vc(i).ipChainage.ToString("G17"))
            appendItem(sb, vc(i).ipLevel.ToString("G17"))
            appendItem(sb, vc(i).vcLen.ToString("G17"))
            output.Add(sb.ToString)
        Next
    End Sub
    ''' <summary>
    ''' IP array. Index 0 is unused and IPs live at 1 to NumIp. Most edits resize it to match NumIp,
    ''' but DeleteAll only zeroes NumIp, so methods that loop to UBound(vc) can still see the
    ''' earlier records.
    ''' </summary>
    Private vc() As vcRec
    Private tempCopy As vcUndo
    Private NumIp As Integer
    Private startChain As Double
    Private endChain As Double
    ''' <summary>
    ''' Sentinel for an undefined chainage, level or grade. testDbl sits one decade above it, so a
    ''' test of x &gt; testDbl means "defined".
    ''' </summary>
    Private Const undefDbl As Double = -1.0E+30
    Private Const testDbl As Double = -1.0E+29
    Private Const largeNum As Double = 1.0E+30
    ''' <summary>
    ''' Number of the IP whose zone Getlevel last evaluated. 0 means the cache is invalid, and every
    ''' edit sets it to 0.
    ''' </summary>
    Private CurrentIP As Integer
    ''' <summary>
    ''' currentStart and currentEnd bound the cached curve, and CurrentMin and CurrentMax bound the
    ''' whole zone, including the tangents on each side up to the neighbouring curves.
    ''' </summary>
    Private currentStart As Double
    Private currentEnd As Double
    Private currentInGrade As Double
    Private currentOutGrade As Double
    Private CurrentMin As Double
    Private CurrentMax As Double
    ''' <summary>
    ''' Coefficients of the cached parabola level = a*x^2 + B*x + c, with x measured from the cached
    ''' IP's chainage. Getlevel sets them and VCCalc reads them.
    ''' </summary>
    Private B As Double
    Private a As Double
    Private c As Double
    Private debugMode As Boolean
    ''' <summary>
    ''' Tolerance passed to AddIP by the internal batch rebuilds. AddIP raises anything below 0.001
    ''' to 0.001.
    ''' </summary>
    Private Const VCTol As Double = 0.0054321
    ''' <summary>
    ''' An IP number outside 1 to NumIp returns undefDbl as the chainage.
    ''' </summary>
    Public Sub GetIP(ByRef ipNo As Integer, ByRef chainage As Double)
        If ipNo < 1 Or ipNo > NumIp Then
            chainage = undefDbl
        Else
            chainage = vc(ipNo).ipChainage
        End If
    End Sub
    ''' <summary>
    ''' Linear search by identity. Returns -1 when no IP carries the given vcID.
    ''' </summary>
    Public Function getIpNo(ByVal vcid As Integer) As Integer
        For i = 1 To NumIp
            If vc(i).vcID = vcid Then Return i
        Next
        Return -1
    End Function
    Public Function GETvcid(ByVal IPNO As Integer) As Integer
        Return vc(IPNO).vcID
    End Function

    ''' <summary>
    ''' When the IP number is out of range, only chainage is set, to undefDbl, and level keeps its
    ''' incoming value.
    ''' </summary>
    Public Sub GetIP(ByRef ipNo As Integer, ByRef chainage As Double, ByRef level As Double)
        If ipNo < 1 Or ipNo > NumIp Then
            chainage = undefDbl
        Else
            chainage = vc(ipNo).ipChainage
            level = vc(ipNo).ipLevel
        End If
    End Sub
    ''' <summary>
    ''' g1 is the grade of the segment from the previous IP to this one, and g2 the grade from this
    ''' IP to the next. Example: previous (0, 10) and this (100, 12) give g1 = (10 - 12) / (0 - 100)
    ''' = 0.02. The end IPs give undefDbl on their missing side, and two IPs at the same chainage
    ''' give 0 instead of dividing by zero.
    ''' </summary>
    Public Sub GetIP(ByRef ipNo As Integer, ByRef chainage As Double, ByRef level As Double, ByRef length As Double, ByRef protect As Integer, ByRef g1 As Double, ByRef g2 As Double)
        If ipNo < 1 Or ipNo > NumIp Then
            chainage = undefDbl
        Else
            chainage = vc(ipNo).ipChainage
            level = vc(ipNo).ipLevel
            length = vc(ipNo).vcLen
            protect = vc(ipNo).IPProtection
            If ipNo = 1 Then
                g1 = undefDbl
            Else
                If vc(ipNo - 1).ipChainage <> vc(ipNo).ipChainage Then
                    g1 = (vc(ipNo - 1).ipLevel - vc(ipNo).ipLevel) / (vc(ipNo - 1).ipChainage - vc(ipNo).ipChainage)
                Else
                    g1 = 0.0#
                End If
            End If

            If ipNo = NumIp Then
                g2 = undefDbl
            Else
                If vc(ipNo + 1).ipChainage <> vc(ipNo).ipChainage Then
                    g2 = (vc(ipNo + 1).ipLevel - vc(ipNo).ipLevel) / (vc(ipNo + 1).ipChainage - vc(ipNo).ipChainage)
                Else
                    g2 = 0.0#
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Inserts an IP while keeping chainage order. There are three paths: append after the end,
    ''' prepend before the start, or insert between two IPs. Only the interior path checks for
    ''' nearby IPs and curves. There it sets bError and changes nothing when the chainage is within
    ''' the tolerance of an IP or inside a neighbour's curve half, and it shortens the new curve to
    ''' fit, reporting the applied length in ActualLength. ActualLength stays -1 when the length was
    ''' kept or another path ran.
    ''' </summary>
    Public Sub AddIP(ByRef chainage As Double, ByRef level As Double, ByRef length As Double, ByRef protect As Integer, ByRef ActualLength As Double, ByRef dTolerance As Double, ByRef bError As Boolean, ByVal useRounding As Boolean)
        Dim iPos As Integer
        Dim xDistance As Double
        dateAndTime = Now
        bError = False
        ipCOunter = ipCOunter + 1
        Dim newVCId As Integer
        Dim ovcid As Integer
        newVCId = ipCOunter
        ' If the last range delete removed a record within 0.001 of this chainage, the new IP
        ' takes that record's vcID instead of the fresh counter value.
        ovcid = oldVCID(chainage)
        If ovcid > 0 Then newVCId = ovcid
        Dim useTol As Double
        useTol = dTolerance
        If dTolerance < 0.001 Then useTol = 0.001
        ActualLength = -1.0#
        ' First IP. addUndo records nothing here because it needs at least two IPs.
        If NumIp = 0 Then
            NumIp = 1
            ReDim Preserve vc(NumIp)
            vc(NumIp).ipChainage = chainage
            vc(NumIp).ipLevel = level
            vc(NumIp).vcLen = length
            vc(NumIp).IPProtection = protect
            vc(NumIp).vcID = newVCId
            endChain = chainage
            startChain = chainage
            changed(NumIp)
            addUndo()
        Else
            ' Append and prepend only compare against the end chainages with the tolerance. They
            ' do not shorten curves against the neighbour.
            If chainage > endChain + useTol Then
                NumIp = NumIp + 1
                CurrentIP = 0
                ReDim Preserve vc(NumIp)
                vc(NumIp).ipChainage = chainage
                vc(NumIp).ipLevel = level
                vc(NumIp).vcLen = length
                vc(NumIp).IPProtection = protect
                vc(NumIp).vcID = newVCId
                endChain = chainage
                changed(NumIp)
                addUndo()
            ElseIf chainage < startChain - useTol Then
                NumIp = NumIp + 1
                CurrentIP = 0
                ReDim Preserve vc(NumIp)
                Dim i As Integer
                For i = NumIp To 2 Step -1
                    vc(i) = vc(i - 1)
                Next
                vc(1).ipChainage = chainage
                vc(1).ipLevel = level
                vc(1).vcLen = length
                vc(1).IPProtection = protect
                vc(1).vcID = newVCId
                changed(1)
                startChain = chainage
                addUndo()
            Else
                ' With a single IP, any chainage reaching this branch lies within useTol of that
                ' IP.
                If NumIp = 1 Then
                    If Math.Abs(vc(1).ipChainage - chainage) < useTol Then
                        bError = True
                        Exit Sub

                    End If
                End If
                Dim iInsert As Integer
                Dim i As Integer
                ' Walks adjacent pairs. It rejects a chainage within useTol of either IP of a
                ' pair, and otherwise stops at the gap that contains it. iInsert is the index the
                ' new IP will take.
                For i = 1 To NumIp - 1
                    If Math.Abs(vc(i).ipChainage - chainage) <= useTol Then
                        bError = True
                        Exit Sub
                    End If
                    If Math.Abs(vc(i + 1).ipChainage - chainage) <= useTol Then
                        bError = True
                        Exit Sub
                    End If
                    If chainage > vc(i).ipChainage And chainage < vc(i + 1).ipChainage Then
                        iInsert = i + 1
                        Exit For
                    End If
                Next
                ' Rejects a chainage inside the incoming half of the next curve or the outgoing
                ' half of the previous curve. Example: previous IP 100 with length 40 ends at 120,
                ' and next IP 200 with length 60 starts at 170. A chainage of 110 or 180 is
                ' rejected, and 150 is accepted.
                If chainage >= vc(iInsert).ipChainage - vc(iInsert).vcLen * 0.5 Then
                    bError = True
                    Exit Sub
                End If
                If chainage <= (vc(iInsert - 1).ipChainage + vc(iInsert - 1).vcLen * 0.5) Then
                    bError = True
                    Exit Sub
                End If

                NumIp = NumIp + 1
                CurrentIP = 0
                ReDim Preserve vc(NumIp)
                ' Shifts the records from iInsert upward by one to open the slot.
                For i = NumIp To iInsert Step -1
                    vc(i) = vc(i - 1)
                Next
                vc(iInsert).vcLen = length
                vc(iInsert).ipChainage = chainage
                vc(iInsert).ipLevel = level
                vc(iInsert).IPProtection = protect
                vc(iInsert).vcID = newVCId
                ' Shortens the new curve so it meets, but does not overlap, the previous curve's
                ' end and then the next curve's start. Continuing the example with 150 and
                ' requested length 80: 120 + 40 > 150 gives (150 - 120) * 2 = 60, and then 170 -
                ' 30 < 150 gives |150 - 170| * 2 = 40. ActualLength is 40.
                If iInsert > 1 Then
                    xDistance = vc(iInsert - 1).ipChainage + vc(iInsert - 1).vcLen * 0.5
                    If xDistance + length * 0.5 > chainage Then
                        vc(iInsert).vcLen = (chainage - xDistance) * 2
                    End If
                End If
                If iInsert < NumIp Then
                    xDistance = vc(iInsert + 1).ipChainage - vc(iInsert + 1).vcLen * 0.5
                    If xDistance - vc(iInsert).vcLen * 0.5 < chainage Then
                        vc(iInsert).vcLen = Math.Abs(chainage - xDistance) * 2
                    End If
                End If
                xDistance = vc(iInsert).vcLen
                If Math.Abs(xDistance - length) > 0.00001 Then ActualLength = xDistance
                If chainage < startChain Then startChain = chainage
                If chainage > endChain Then endChain = chainage
                addUndo()
                changed(iInsert)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Mirrors the profile within its own extent: each chainage becomes last - (old - first).
    ''' Example: first 0 and last 100 send an IP at 30 to 70. The list is then reversed so chainages
    ''' ascend again. Levels, lengths and ids travel with their IP, and the first and last chainages
    ''' map onto each other.
    ''' </summary>
    Public Sub reverse()
        dateAndTime = Now
        Dim newVC As List(Of vcRec)
        newVC = New List(Of vcRec)
        Dim fromMarkerChainagePoint As Double
        Dim topMarkerChainagePoint As Double
        fromMarkerChainagePoint = vc(1).ipChainage
        topMarkerChainagePoint = vc(getNumIps).ipChainage
        For i = 1 To getNumIps
            Dim point As New vcRec
            point.deleteFlag = vc(i).deleteFlag
            point.ipChainage = topMarkerChainagePoint - (vc(i).ipChainage - fromMarkerChainagePoint)
            point.ipLevel = vc(i).ipLevel
            point.vcLen = vc(i).vcLen
            point.IPProtection = vc(i).IPProtection
            point.ipSaved = vc(i).ipSaved
            point.vcID = vc(i).vcID
            newVC.Add(point)
        Next
        newVC.Reverse()
        Dim iCount As Integer
        iCount = 0
        For Each pt As vcRec In newVC
            iCount = iCount + 1
            vc(iCount) = pt
        Next
        CurrentIP = 0

    End Sub
    ''' <summary>
    ''' Records removed by the last deleteRange or deleteRangeKerbs that deleted anything. oldVCID
    ''' searches it so a re-added IP keeps its identity.
    ''' </summary>
    Private oldVC As List(Of vcRec)
    ''' <summary>
    ''' Removes the IP nearest the chainage. It refuses when two or fewer IPs remain or the IP is
    ''' marked saved. changed runs before the removal, so the reported span is measured while the
    ''' neighbours are still in place.
    ''' </summary>
    Public Sub DeleteIP(ByRef chainage As Double, ByRef bError As Boolean)
        Dim i As Integer
        Dim iClosest As Integer
        dateAndTime = Now
        bError = False
        If NumIp <= 2 Then
            bError = True
            Exit Sub
        End If
        Dim pos As Integer
        findNearest(chainage, iClosest, pos, bError)
        If vc(iClosest).ipSaved = 1 Then
            bError = True
            Exit Sub
        End If
        ' Removing the last IP updates endChain. Any other removal refreshes startChain, which
        ' covers the case where the first IP was removed.
        If iClosest = NumIp Then
            changed(NumIp)
            NumIp = NumIp - 1
            CurrentIP = 0
            ReDim Preserve vc(NumIp)
            endChain = vc(NumIp).ipChainage
        Else
            changed(iClosest)
            For i = iClosest To NumIp - 1
                vc(i) = vc(i + 1)
            Next
            NumIp = NumIp - 1
            CurrentIP = 0
            If NumIp >= 1 Then
                ReDim Preserve vc(NumIp)
            Else
                Erase vc
            End If
            startChain = vc(1).ipChainage
        End If
    End Sub

    ''' <summary>
    ''' Chainages before the start or after the end snap to the first or last IP. Otherwise the IP
    ''' with the smallest distance wins, and a tie goes to the lower number because the comparison
    ''' is strict. protect returns that IP's protection value.
    ''' </summary>
    Public Sub findNearest(ByRef chainage As Double, ByRef ipNo As Integer, ByRef protect As Integer, ByRef bError As Boolean)
        If NumIp = 0 Then
            ipNo = 0
            bError = True
            Exit Sub
        End If
        bError = False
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
        Dim i As Integer
        Dim thisIp As Integer
        Dim iClosest As Integer
        iClosest = 0
        Dim dist As Double
        Dim distClosest As Double
        distClosest = largeNum
        For i = 1 To NumIp
            dist = Math.Abs(vc(i).ipChainage - chainage)
            If dist < distClosest Then
                distClosest = dist
                iClosest = i
            End If
        Next
        ipNo = iClosest
        protect = vc(ipNo).IPProtection
        Exit Sub

    End Sub
    ''' <summary>
    ''' Returns the first IP within 0.0002 of the chainage, scanning to UBound(vc).
    ''' </summary>
    Private Function findIPbyCh(ByVal chainage As Double,
                                ByRef position As Integer) As Boolean
        For i = 1 To UBound(vc)
            If Math.Abs(chainage - vc(i).ipChainage) < 0.0002 Then
                position = i
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Reports the span an edit of IpNo can affect. Moving an IP changes the tangents on both
    ''' sides, so the span runs from the start of the previous IP's curve to the end of the next
    ''' IP's curve. Example: IP 2 at 100 with length 40 and IP 4 at 300 with length 60 give 80 to
    ''' 330 for IP 3. Near the ends, the first and last IP chainages are used instead.
    ''' </summary>
    Public Sub changed(ByVal IpNo As Integer)
        dateAndTime = Now
        Dim startChainage As Double
        Dim endChainage As Double
        Dim dx As Integer
        If IpNo <= 2 Then
            startChainage = vc(1).ipChainage
        Else
            dx = IpNo - 1
            startChainage = vc(dx).ipChainage - vc(dx).vcLen * 0.5
        End If
        dx = IpNo + 1
        If dx >= NumIp Then
            endChainage = vc(NumIp).ipChainage
        Else
            endChainage = vc(dx).ipChainage + vc(dx).vcLen * 0.5
        End If
        RaiseEvent affectedRange(startChainage, endChainage)
    End Sub
    ''' <summary>
    ''' Sets the level, marks the IP with protection 3 and clears the cache before reporting the
    ''' change.
    ''' </summary>
    Public Sub ChangeHeight(ByRef ipNo As Integer, ByRef height As Double, ByRef bError As Boolean)

        bError = False
        If ipNo < 1 Or ipNo > NumIp Then
            bError = True
            Exit Sub
        End If
        vc(ipNo).ipLevel = height
        vc(ipNo).IPProtection = 3

        CurrentIP = 0
        changed(ipNo)
        ' On a closed alignment the first and last levels must match, so editing either end copies
        ' the level to the other and reports that end too.
        If alignmentIsClosed = True Then
            If ipNo = 1 Then
                vc(NumIp).ipLevel = vc(1).ipLevel
                changed(NumIp)
            ElseIf ipNo = NumIp Then
                vc(1).ipLevel = vc(NumIp).ipLevel
                changed(1)
            End If
        End If


    End Sub
    ''' <summary>
    ''' Sets a curve length, clamped so the curve stays clear of both neighbouring curve halves.
    ''' Each clamp takes 0.0014 off the limit. Example: the previous curve ends at 120, this IP is
    ''' at 150 and 80 is requested, so the limit (150 - 120) * 2 = 60 gives 59.9986. newLength
    ''' returns the applied length when it differs from the request, else -1. bError stays True only
    ''' for an invalid IP number.
    ''' </summary>
    Public Sub ChangeLength(ByRef ipNo As Integer, ByRef length As Double, ByRef newLength As Double, ByRef bError As Boolean)
        bError = True
        Dim changeLen As Double
        Dim startChainage As Double
        Dim endChainage As Double
        Dim maxLen As Double
        Dim mLen As Double
        changeLen = length
        newLength = -1.0#
        If ipNo < 1 Or ipNo > NumIp Then Exit Sub
        startChainage = vc(ipNo).ipChainage - length * 0.5
        endChainage = vc(ipNo).ipChainage + length * 0.5
        maxLen = undefDbl
        ' For the first IP, maxLen stays undefDbl, which makes the limit enormous, so only the
        ' next curve can clamp it.
        If ipNo > 1 Then maxLen = vc(ipNo - 1).ipChainage + vc(ipNo - 1).vcLen * 0.5
        mLen = vc(ipNo).ipChainage - maxLen
        newLength = mLen * 2
        If changeLen > newLength Then
            changeLen = newLength - 0.0014
        End If
        maxLen = largeNum
        If ipNo < NumIp Then maxLen = vc(ipNo + 1).ipChainage - vc(ipNo + 1).vcLen * 0.5
        mLen = maxLen - vc(ipNo).ipChainage
        newLength = mLen * 2
        If changeLen > newLength Then
            changeLen = newLength - 0.0014
        End If

        vc(ipNo).vcLen = changeLen
        vc(ipNo).IPProtection = 3
        CurrentIP = 0
        If Math.Abs(changeLen - length) > 0.0001 Then
            newLength = changeLen
        Else
            newLength = -1.0#
        End If
        bError = False
        changed(ipNo)
    End Sub
    ''' <summary>
    ''' Moves an IP to newPos, optionally with a new level. The move is refused, with bError True
    ''' and nothing changed, if either half of the IP's own curve would cross a neighbouring curve
    ''' end by more than 0.00005.
    ''' </summary>
    Public Sub MoveIP(ByRef ipNo As Integer, ByRef newPos As Double, ByRef newLevel As Double, ByRef bError As Boolean)
        dateAndTime = Now
        bError = True
        Dim maxLen As Double
        Dim mPos As Double
        If ipNo < 1 Or ipNo > NumIp Then Exit Sub
        maxLen = undefDbl
        If ipNo > 1 Then maxLen = vc(ipNo - 1).ipChainage + vc(ipNo - 1).vcLen * 0.5

        mPos = newPos - vc(ipNo).vcLen * 0.5
        If (mPos < maxLen) Then
            If (Math.Abs(mPos - maxLen)) > 0.00005 Then Exit Sub
        End If
        maxLen = largeNum
        If ipNo < NumIp Then maxLen = vc(ipNo + 1).ipChainage - vc(ipNo + 1).vcLen * 0.5

        mPos = newPos + vc(ipNo).vcLen * 0.5
        If (mPos > maxLen) Then
            If (Math.Abs(mPos - maxLen)) > 0.00005 Then Exit Sub
        End If
        vc(ipNo).ipChainage = newPos
        vc(ipNo).IPProtection = 3
        ' A newLevel of 1e6 or more leaves the level as it was.
        If newLevel < 1000000.0# Then vc(ipNo).ipLevel = newLevel
        startChain = vc(1).ipChainage
        endChain = vc(NumIp).ipChainage
        CurrentIP = 0
        bError = False
        changed(ipNo)
        If alignmentIsClosed = True Then
            If ipNo = 1 Then
                vc(NumIp).ipLevel = vc(1).ipLevel
                changed(NumIp)
            ElseIf ipNo = NumIp Then
                vc(1).ipLevel = vc(NumIp).ipLevel
                changed(1)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Starting state: no IPs, an invalid cache, empty undo counters and an undo array with slot 0,
    ''' so the later ReDim Preserve calls have an array to grow.
    ''' </summary>
    Private Sub Class_Initialize_Renamed()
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
        MyBase.New()
        Class_Initialize_Renamed()
        oldVC = New List(Of vcRec)
        dateAndTime = Now
        ' vc(0) exists from the start, so UBound(vc) is 0 while there are no IPs.
        ReDim vc(0)
    End Sub
    Public ReadOnly Property getNumIps As Integer
        Get
            Return NumIp
        End Get
    End Property
    Public ReadOnly Property GetEnd As Double
        Get
            Return endChain
        End Get
    End Property
    ''' <summary>
    ''' Short form that drops the grade, IP number and zone type.
    ''' </summary>
    Public Sub Getlevel(ByRef chainage As Double, ByRef level As Double, ByRef berror As Boolean)
        Dim grade As Double
        Dim ipNo As Integer
        Dim IPcType As Integer
        Getlevel(chainage, level, grade, ipNo, IPcType, berror)
    End Sub

    ''' <summary>
    ''' Main evaluator. Returns the level and grade at a chainage, the IP whose zone contains it,
    ''' and IPcType: 1 inside a curve, 2 on a tangent, 0 on error. The order is: snap to an end IP,
    ''' try the cached zone, reject chainages outside the profile, handle two IPs as a straight
    ''' line, otherwise search the zones and rebuild the cache.
    ''' </summary>
    Public Sub Getlevel(
                       ByRef chainage As Double,
                       ByRef level As Double,
                       ByRef grade As Double,
                       ByRef ipNo As Integer,
                       ByRef IPcType As Integer,
                       ByRef bError As Boolean)


        bError = False
        If NumIp < 1 Then
            level = undefDbl
            ipNo = 0
            IPcType = 0
            bError = True
            grade = 0.0#
            Exit Sub
        End If
        ' A chainage within 0.0015 of the first IP, even slightly before it, returns that IP's
        ' level and the first segment's grade. The last IP is handled the same way just below.
        If chainage <= vc(1).ipChainage Then
            If Math.Abs(chainage - vc(1).ipChainage) < 0.0015 Then
                level = vc(1).ipLevel
                IPcType = 2
                If NumIp >= 2 Then
                    grade = (vc(2).ipLevel - vc(1).ipLevel) / (vc(2).ipChainage - vc(1).ipChainage)
                Else
                    grade = 0.0#
                End If
                ipNo = 1
                bError = False

                Exit Sub
            End If
        End If
        If chainage >= vc(NumIp).ipChainage Then
            If Math.Abs(chainage - vc(NumIp).ipChainage) < 0.0015 Then
                level = vc(NumIp).ipLevel
                IPcType = 2
                If NumIp >= 2 Then
                    grade = (vc(NumIp).ipLevel - vc(NumIp - 1).ipLevel) / (vc(NumIp).ipChainage - vc(NumIp - 1).ipChainage)
                Else
                    grade = 0.0#
                End If
                ipNo = NumIp
                bError = False

                Exit Sub
            End If
        End If

        ' Cache hit. Repeated queries inside the same zone, as when sampling along the profile,
        ' skip the zone search. The incoming tangent is measured from the previous IP and the
        ' outgoing tangent from this IP.
        If CurrentIP <> 0 Then
            If chainage >= currentStart And chainage <= currentEnd Then
                Call VCCalc(chainage, level, grade)
                IPcType = 1
                ipNo = CurrentIP
                Exit Sub
            ElseIf chainage >= CurrentMin And chainage <= currentStart Then
                IPcType = 2
                grade = currentInGrade
                ipNo = CurrentIP
                level = vc(CurrentIP - 1).ipLevel + (chainage - vc(CurrentIP - 1).ipChainage) * currentInGrade
                Exit Sub
            ElseIf chainage >= currentEnd And chainage <= CurrentMax Then
                IPcType = 2
                grade = currentOutGrade
                ipNo = CurrentIP
                level = vc(CurrentIP).ipLevel + (chainage - vc(CurrentIP).ipChainage) * currentOutGrade
                Exit Sub
            End If
        End If
        ' Anything more than 0.0001 outside the first or last IP is an error with undefined level
        ' and grade.
        If chainage + 0.0001 < startChain Then
            level = undefDbl
            grade = undefDbl
            bError = True
            ipNo = 0
            CurrentIP = 0
            IPcType = 0
            Exit Sub
        End If
        If chainage - 0.0001 > endChain Then
            IPcType = 0
            level = undefDbl
            grade = undefDbl
            bError = True
            ipNo = 0
            CurrentIP = 0
            Exit Sub
        End If
        If NumIp <= 1 Then
            IPcType = 0
            level = undefDbl
            grade = undefDbl
            bError = True
            ipNo = 0
            CurrentIP = 0
            Exit Sub
        End If
        ' With two IPs there is no curve, only the straight grade between them, reported against
        ' IP 1.
        If NumIp = 2 Then
            CurrentIP = 0
            grade = (vc(2).ipLevel - vc(1).ipLevel) / (vc(2).ipChainage - vc(1).ipChainage)
            level = vc(1).ipLevel + grade * (chainage - vc(1).ipChainage)
            ipNo = 1
            IPcType = 2
            Return
        End If
        Dim i As Integer
        CurrentIP = 0
        level = undefDbl
        ipNo = -1
        ' Zone i runs from the end of the previous IP's curve (or the first IP) to the start of
        ' the next IP's curve (or the last IP). Each interior IP therefore owns its curve and the
        ' tangents on both sides. Shared boundaries go to the lower IP because the loop stops at
        ' the first match.
        For i = 2 To NumIp - 1
            If i = 2 Then
                CurrentMin = vc(1).ipChainage
            Else
                CurrentMin = vc(i - 1).ipChainage + vc(i - 1).vcLen * 0.5
            End If
            If i = NumIp - 1 Then
                CurrentMax = vc(NumIp).ipChainage
            Else
                CurrentMax = vc(i + 1).ipChainage - vc(i + 1).vcLen * 0.5
            End If
            If chainage >= CurrentMin And chainage <= CurrentMax Then
                CurrentIP = i
                currentStart = vc(i).ipChainage - vc(i).vcLen * 0.5
                currentEnd = vc(i).ipChainage + vc(i).vcLen * 0.5
                If vc(i).ipChainage <> vc(i - 1).ipChainage Then
                    currentInGrade = (vc(i).ipLevel - vc(i - 1).ipLevel) / (vc(i).ipChainage - vc(i - 1).ipChainage)
                Else
                    currentInGrade = 0.0#
                End If
                If vc(i + 1).ipChainage <> vc(i).ipChainage Then
                    currentOutGrade = (vc(i + 1).ipLevel - vc(i).ipLevel) / (vc(i + 1).ipChainage - vc(i).ipChainage)
                Else
                    currentOutGrade = 0.0#
                End If
                Dim Half As Double
                Dim y1 As Double
                ' A zero-length curve is given a half-length of 0.0005 so the coefficient division
                ' below never divides by zero.
                Half = vc(i).vcLen / 2.0#
                If Half < 0.0006 Then Half = 0.0005
                ' Parabola in x = chainage - IP chainage. B is the mean grade and a = (g2 - B) /
                ' (2 * Half), so the slope 2ax + B equals g1 at x = -Half and g2 at x = +Half. c
                ' makes the level at x = +Half equal the outgoing tangent. Example: g1 = -0.02, g2
                ' = 0.04, length 60 and IP level 50 give B = 0.01, a = 0.0005 and c = 50.45, with
                ' 50.6 at both curve ends.
                B = (currentInGrade + currentOutGrade) / 2.0#
                a = (currentOutGrade - B) / (2.0# * Half)
                y1 = vc(i).ipLevel + currentOutGrade * Half
                c = y1 - a * Half * Half - B * Half
                Exit For
            End If
        Next i
        ' If no zone matched, the outputs keep level undefDbl and ipNo -1, and bError is not set.
        If CurrentIP = 0 Then Exit Sub
        If chainage >= currentStart And chainage <= currentEnd Then
            Call VCCalc(chainage, level, grade)
            IPcType = 1
            ipNo = CurrentIP
        ElseIf chainage >= CurrentMin And chainage <= currentStart Then
            IPcType = 2
            grade = currentInGrade
            ipNo = CurrentIP
            level = vc(CurrentIP - 1).ipLevel + (chainage - vc(CurrentIP - 1).ipChainage) * currentInGrade
        ElseIf chainage >= currentEnd And chainage <= CurrentMax Then
            IPcType = 2
            grade = currentOutGrade
            ipNo = CurrentIP
            level = vc(CurrentIP).ipLevel + (chainage - vc(CurrentIP).ipChainage) * currentOutGrade
        End If
    End Sub
    ''' <summary>
    ''' Evaluates the cached parabola and its slope. It is only valid right after Getlevel has set
    ''' CurrentIP and a, B and c.
    ''' </summary>
    Private Sub VCCalc(ByRef chainage As Double, ByRef level As Double, ByRef grade As Double)
        Dim ltmp As Double
        ltmp = chainage - vc(CurrentIP).ipChainage
        level = a * ltmp * ltmp + B * ltmp + c
        grade = 2.0# * a * ltmp + B
    End Sub
    ''' <summary>
    ''' Only the count and the cache are cleared. The vc array keeps its records and size.
    ''' </summary>
    Public Sub DeleteAll()
        NumIp = 0
        CurrentIP = 0
        dateAndTime = Now
    End Sub
    ''' <summary>
    ''' Finds the turning point of an interior curve when its grades change sign, using the same
    ''' parabola as Getlevel. The turning point is at x = -B / (2a). Example: g1 = -0.02 and g2 =
    ''' 0.04 over length 60 give x = -10 and level 50.4. bHigh is 2 when that level lies below the
    ''' IP level (a crest) and 1 otherwise. It stays 0, with undefDbl outputs, when there is none.
    ''' </summary>
    Public Sub GetHiLow(ByRef ipNo As Integer, ByRef hiX As Double, ByRef hiY As Double, ByRef bHigh As Integer)
        hiX = undefDbl
        hiY = undefDbl
        bHigh = 0
        If ipNo = 1 Then Exit Sub
        If ipNo = NumIp Then Exit Sub

        Dim Half As Double
        Dim gValue As Double
        Dim gHit As Double
        Dim yHit As Double
        Dim Dis As Double
        Dim A1 As Double
        Dim B1 As Double
        Dim C1 As Double
        Dim g1 As Double
        Dim g2 As Double
        Dim stCh As Double
        Dim enCh As Double
        Dim gmin As Double
        Dim gmax As Double
        If vc(ipNo).ipChainage <> vc(ipNo - 1).ipChainage Then
            g1 = (vc(ipNo).ipLevel - vc(ipNo - 1).ipLevel) / (vc(ipNo).ipChainage - vc(ipNo - 1).ipChainage)
        Else
            g1 = 0.0#
        End If
        If vc(ipNo + 1).ipChainage <> vc(ipNo).ipChainage Then
            g2 = (vc(ipNo + 1).ipLevel - vc(ipNo).ipLevel) / (vc(ipNo + 1).ipChainage - vc(ipNo).ipChainage)
        Else
            g2 = 0.0#
        End If
        ' Grades of the same sign, including a flat grade on either side, have no turning point.
        If g1 >= 0.0# And g2 >= 0.0# Then Exit Sub
        If g1 <= 0.0# And g2 <= 0.0# Then Exit Sub
        stCh = vc(ipNo).ipChainage - vc(ipNo).vcLen * 0.5
        enCh = vc(ipNo).ipChainage + vc(ipNo).vcLen * 0.5
        Half = vc(ipNo).vcLen / 2.0#
        If Half < 0.0006 Then Half = 0.0005
        gmin = g1
        gmax = g2
        gValue = (gmin + gmax) / 2.0#
        A1 = (gmax - gValue) / (2.0# * Half)
        If A1 = 0.0# Then Exit Sub
        yHit = vc(ipNo).ipLevel + gmax * Half
        C1 = yHit - A1 * Half * Half - gValue * Half
        gHit = -gValue / (2.0# * A1)
        ' The turning point must fall within the curve itself. One found on the tangent beyond the
        ' curve is ignored.
        If vc(ipNo).ipChainage + gHit < stCh Then Exit Sub
        If vc(ipNo).ipChainage + gHit > enCh Then Exit Sub
        hiX = vc(ipNo).ipChainage + gHit
        hiY = A1 * gHit * gHit + gValue * gHit + C1
        If hiY < vc(ipNo).ipLevel Then
            bHigh = 2
        Else
            bHigh = 1
        End If
    End Sub
    ''' <summary>
    ''' For a trial point (XValue, YValue), returns the grades that would connect it to the
    ''' neighbouring IPs and the longest curve that fits there. Example: the previous curve ends at
    ''' 120 and the next starts at 170, so X = 150 gives maxLen = 2 * min(30, 20) = 40. Outside the
    ''' profile only one grade is returned, and the other is undefDbl.
    ''' </summary>
    Public Sub TrialGrades(ByRef XValue As Double, ByRef YValue As Double, ByRef g1 As Double, ByRef g2 As Double, ByRef maxLen As Double, ByRef bError As Boolean)
        bError = False
        Dim i As Integer
        If XValue < vc(1).ipChainage Then
            g1 = undefDbl
            g2 = (YValue - vc(1).ipLevel) / (XValue - vc(1).ipChainage)
            Exit Sub
        End If
        If XValue > vc(NumIp).ipChainage Then
            g2 = undefDbl
            g1 = (YValue - vc(NumIp).ipLevel) / (XValue - vc(NumIp).ipChainage)

            Exit Sub
        End If
        Dim NextChainage As Double
        Dim LastChainage As Double
        For i = 2 To NumIp
            If XValue > vc(i - 1).ipChainage And XValue < vc(i).ipChainage Then
                g2 = (YValue - vc(i).ipLevel) / (XValue - vc(i).ipChainage)
                g1 = (YValue - vc(i - 1).ipLevel) / (XValue - vc(i - 1).ipChainage)
                NextChainage = vc(i - 1).ipChainage + 0.5 * vc(i - 1).vcLen
                LastChainage = vc(i).ipChainage - 0.5 * vc(i).vcLen
                ' Errors when the neighbouring curves already overlap or the point lies inside one
                ' of them, with maxLen 0. A point exactly on an IP chainage matches no gap and
                ' also ends as an error.
                If NextChainage > LastChainage Then
                    bError = True
                    maxLen = 0
                    Exit Sub
                End If
                If NextChainage > XValue Then
                    maxLen = 0
                    bError = True
                    Exit Sub
                End If
                If LastChainage < XValue Then
                    maxLen = 0
                    bError = True
                    Exit Sub
                End If
                NextChainage = XValue - NextChainage
                LastChainage = LastChainage - XValue

                maxLen = NextChainage
                If LastChainage < NextChainage Then maxLen = LastChainage
                maxLen = 2.0# * maxLen
                Exit Sub
            End If
        Next i
        bError = True
    End Sub
    ''' <summary>
    ''' Longest curve the existing IP can take without reaching either neighbouring curve: twice the
    ''' shorter clear distance. The end IPs get 10000 of room on their open side. An IP already
    ''' inside a neighbour's curve gets 0.
    ''' </summary>
    Public Sub GetMaxLen(ByRef ipNo As Integer, ByRef maxLen As Double)
        Dim frontLimit As Double
        Dim backLimit As Double
        Dim centreChainage As Double
        Dim toFrontLen As Double
        Dim toBackLen As Double
        centreChainage = vc(ipNo).ipChainage
        If ipNo = 1 Then
            backLimit = vc(1).ipChainage - 10000.0#
        Else
            backLimit = vc(ipNo - 1).ipChainage + 0.5 * vc(ipNo - 1).vcLen
        End If
        If ipNo = NumIp Then
            frontLimit = vc(NumIp).ipChainage + 10000.0#
        Else
            frontLimit = vc(ipNo + 1).ipChainage - 0.5 * vc(ipNo + 1).vcLen
        End If
        If backLimit > centreChainage Then
            maxLen = 0
            Exit Sub
        End If
        If frontLimit < centreChainage Then
            maxLen = 0
            Exit Sub
        End If

        toBackLen = centreChainage - backLimit
        toFrontLen = frontLimit - centreChainage
        maxLen = toBackLen
        If toFrontLen < toBackLen Then maxLen = toFrontLen
        maxLen = maxLen * 2.0#
    End Sub
    Private undoCount As Integer
    Private reDoCOunt As Integer
    ''' <summary>
    ''' Undo stack, 1-based. undoCount points at the state currently shown, and entries above it are
    ''' redo states.
    ''' </summary>
    Private undo() As vcUndo
    ''' <summary>
    ''' Pushes a snapshot of the current profile. Once more than maxUndo exist, the oldest is
    ''' shifted out. ReDim Preserve cuts the array at undoCount, which discards any redo states
    ''' beyond it. Nothing is recorded with fewer than two IPs or while saving is suppressed.
    ''' </summary>
    Public Sub addUndo()
        If NumIp < 2 Then Exit Sub
        If ignoreUndoSave = True Then Exit Sub
        undoCount = undoCount + 1
        If undoCount > maxUndo Then
            Dim i As Integer
            For i = 2 To maxUndo
                undo(i - 1) = undo(i)
            Next i
            undoCount = maxUndo
        End If
        ReDim Preserve undo(undoCount)
        With undo(undoCount)
            .NumIp = NumIp
            .vc = VB6.CopyArray(vc)
            .startChain = startChain
            .endChain = endChain
        End With
    End Sub
    ''' <summary>
    ''' Steps back one snapshot and restores a copy of it, so later edits cannot alter the stored
    ''' state. At the bottom it stays at 1 and sets bError.
    ''' </summary>
    Public Sub unDoVC(ByRef bError As Boolean)
        undoCount = undoCount - 1
        If undoCount < 1 Then
            bError = True
            undoCount = 1
        Else
            vc = VB6.CopyArray(undo(undoCount).vc)
            NumIp = undo(undoCount).NumIp
            startChain = undo(undoCount).startChain
            endChain = undo(undoCount).endChain
            CurrentIP = 0
            dateAndTime = Now
            RaiseEvent affectedRange(undefDbl, largeNum)
        End If
    End Sub
    ''' <summary>
    ''' Steps forward while a later snapshot exists. Past the top it clamps to UBound(undo) and sets
    ''' bError.
    ''' </summary>
    Public Sub reDoVC(ByRef bError As Boolean)
        undoCount = undoCount + 1
        If undoCount > UBound(undo) Then
            undoCount = UBound(undo)
            bError = True
        Else
            vc = VB6.CopyArray(undo(undoCount).vc)
            NumIp = undo(undoCount).NumIp
            startChain = undo(undoCount).startChain
            endChain = undo(undoCount).endChain
            CurrentIP = 0
            dateAndTime = Now
            RaiseEvent affectedRange(undefDbl, largeNum)
        End If
    End Sub
    ''' <summary>
    ''' Deletes the IP only when its protection equals protectNumber and more than one IP exists.
    ''' Unlike DeleteIP it ignores ipSaved and raises no event.
    ''' </summary>
    Public Sub DeleteProtectedIP(ByRef ipNo As Integer, ByRef protectNumber As Integer, ByRef bError As Boolean)
        bError = True
        Dim i As Integer
        Dim iDelete As Integer
        iDelete = ipNo
        dateAndTime = Now
        If ipNo < 1 Or ipNo > NumIp Then Exit Sub
        If vc(ipNo).IPProtection <> protectNumber Then Exit Sub

        If NumIp <= 1 Then Exit Sub

        If iDelete = NumIp Then
            NumIp = NumIp - 1
            CurrentIP = 0
            ReDim Preserve vc(NumIp)
            endChain = vc(NumIp).ipChainage
            bError = False
        Else
            For i = iDelete To NumIp - 1
                vc(i) = vc(i + 1)
            Next i
            NumIp = NumIp - 1
            CurrentIP = 0
            If NumIp >= 1 Then
                ReDim Preserve vc(NumIp)
            Else
                Erase vc
            End If
            startChain = vc(1).ipChainage
            bError = False
        End If
    End Sub
    ''' <summary>
    ''' Single-slot snapshot, independent of the undo stack. reInstateTempCopy restores a copy of it
    ''' and clears the cache, but raises no event.
    ''' </summary>
    Public Sub makeTempCopy()
        tempCopy.endChain = endChain
        tempCopy.NumIp = NumIp
        tempCopy.startChain = startChain
        tempCopy.vc = VB6.CopyArray(vc)
    End Sub
    Public Sub reInstateTempCopy()
        endChain = tempCopy.endChain
        NumIp = tempCopy.NumIp
        startChain = tempCopy.startChain
        vc = VB6.CopyArray(tempCopy.vc)
        CurrentIP = 0
    End Sub
    Public Sub ignoreUndoSaveRequest()
        ignoreUndoSave = True
    End Sub
    Public Sub turnOnUndoSaveRequest()
        ignoreUndoSave = False
    End Sub
    ''' <summary>
    ''' Makes the current profile the only undo state, so a following undo has nothing to return to.
    ''' </summary>
    Public Sub resetUndo()
        undoCount = 1
        ReDim Preserve undo(undoCount)
        dateAndTime = Now
        With undo(undoCount)
            .NumIp = NumIp
            .vc = VB6.CopyArray(vc)
            .startChain = startChain
            .endChain = endChain
        End With
    End Sub
    Public Sub fixC3dIPNumbers()
        For i = 1 To NumIp
            If vc(i).IPProtection = -999 Then vc(i).IPProtection = 0
        Next i
    End Sub
    ''' <summary>
    ''' If the given chainage lies before the first IP, moves the first IP to 1 unit before it so
    ''' the profile covers it. The level is kept, so the first grade changes.
    ''' </summary>
    Public Sub adjustEaseStart(startChForEase As Double)

        If startChForEase < vc(1).ipChainage Then
            vc(1).ipChainage = startChForEase - 1.0#
            startChain = vc(1).ipChainage
            CurrentIP = 0
        End If

    End Sub
    ''' <summary>
    ''' The end counterpart uses UBound(vc) as the last IP index.
    ''' </summary>
    Public Sub adjustEaseEnd(endChForEase As Double)
        Dim indEnd As Integer
        indEnd = UBound(vc)
        If endChForEase > vc(indEnd).ipChainage Then
            vc(indEnd).ipChainage = endChForEase + 1.0#
            endChain = vc(indEnd).ipChainage
            CurrentIP = 0
        End If

    End Sub
    ''' <summary>
    ''' True when every entry 1 to UBound(chList) matches an IP within 0.0002 in chainage, 0.0005 in
    ''' level and 0.001 in length, and none of the matched IPs carries protection -999. IPs in vc
    ''' that are absent from the list are not checked.
    ''' </summary>
    Public Function nochange(chList() As vcRecTYPE) As Boolean
        Dim i As Integer
        Dim pos As Integer

        For i = 1 To UBound(chList)
            If findIPbyCh(chList(i).chain, pos) = True Then
                If vc(pos).IPProtection = -999 Then Return False
                If Math.Abs(chList(i).level - vc(pos).ipLevel) > 0.0005 Then Return False
                If Math.Abs(chList(i).length - vc(pos).vcLen) > 0.001 Then Return False
            Else
                Return False
            End If
        Next
        Return True
    End Function
    ''' <summary>
    ''' Removes every IP whose protection equals protectedVal, wherever it lies and even if saved.
    ''' It also removes IPs whose curve span overlaps the range, that are not saved, and that are
    ''' deletable: protectedVal is -1, 2, 5 or above 10000, or the IP has protection -999. Example:
    ''' an IP at 100 with length 20 spans 90 to 110, so a range of 105 to 200 overlaps it. The
    ''' survivors are compacted in order, and the removed records go to oldVC.
    ''' </summary>
    Public Sub deleteRange(ByRef startChainDel As Double, ByRef endChainDel As Double, Optional ByRef protectedVal As Integer = -1)
        Dim i As Integer
        Dim chainEnd As Double
        Dim chainStart As Double
        Dim nDeleted As Integer
        dateAndTime = Now
        Dim newVC() As vcRec
        Dim bCanDelete As Boolean
        For i = 1 To NumIp
            vc(i).deleteFlag = 0
        Next
        nDeleted = 0
        For i = 1 To NumIp
            chainEnd = vc(i).ipChainage + vc(i).vcLen * 0.5
            chainStart = vc(i).ipChainage - vc(i).vcLen * 0.5
            If protectedVal = vc(i).IPProtection Then
                vc(i).deleteFlag = 1
                nDeleted = nDeleted + 1
            Else
                If protectedVal = vc(i).IPProtection Or protectedVal = -1 _
                              Or vc(i).IPProtection = -999 Or protectedVal = 2 _
                              Or protectedVal = 5 Or protectedVal > 10000 Then
                    bCanDelete = True
                Else
                    bCanDelete = False
                End If
                If vc(i).ipSaved = 0 Then
                    If (startChainDel <= chainEnd) And (endChainDel >= chainStart) _
                    And bCanDelete = True Then
                        vc(i).deleteFlag = 1
                        nDeleted = nDeleted + 1
                        If i = 1 Or i = NumIp Then
                        End If
                    End If
                End If
            End If
        Next
        ' Even when nothing is removed, the cache and end chainages are refreshed before
        ' returning.
        If nDeleted = 0 Then
            CurrentIP = 0
            If NumIp > 0 Then
                startChain = vc(1).ipChainage
                endChain = vc(NumIp).ipChainage
            End If
            Exit Sub
        End If
        ' Sized for the survivors plus slot 0. If every IP was removed, NumIp becomes 0 and vc
        ' keeps only slot 0.
        ReDim newVC(NumIp - nDeleted)
        oldVC.Clear()
        nDeleted = 0
        For i = 1 To NumIp
            If vc(i).deleteFlag = 0 Then
                nDeleted = nDeleted + 1
                newVC(nDeleted) = vc(i)
            Else
                oldVC.Add(vc(i))
            End If
        Next

        NumIp = nDeleted
        vc = VB6.CopyArray(newVC)
        CurrentIP = 0

        If NumIp > 0 Then
            startChain = vc(1).ipChainage
            endChain = vc(NumIp).ipChainage
        End If

    End Sub

    ''' <summary>
    ''' Kerb variant of the range delete. protectedVal -1 allows any IP, 2 allows only IPs with
    ''' protection 2, and any other value deletes nothing. Saved IPs are always kept. Removed
    ''' records replace oldVC as in deleteRange.
    ''' </summary>
    Public Sub deleteRangeKerbs(ByRef startChainDel As Double, ByRef endChainDel As Double, Optional ByRef protectedVal As Integer = -1)
        Dim i As Integer
        Dim chainEnd As Double
        Dim chainStart As Double
        Dim nDeleted As Integer
        dateAndTime = Now
        Dim newVC() As vcRec
        Dim bCanDelete As Boolean
        For i = 1 To NumIp
            vc(i).deleteFlag = 0
        Next
        nDeleted = 0
        For i = 1 To NumIp
            chainEnd = vc(i).ipChainage + vc(i).vcLen * 0.5
            chainStart = vc(i).ipChainage - vc(i).vcLen * 0.5
            bCanDelete = False
            If protectedVal = -1 Then bCanDelete = True
            If protectedVal = 2 Then
                If vc(i).IPProtection = 2 Then
                    bCanDelete = True
                Else
                    bCanDelete = False
                End If
            End If
            If vc(i).ipSaved = 0 Then
                If (startChainDel <= chainEnd) And (endChainDel >= chainStart) _
                    And bCanDelete Then
                    vc(i).deleteFlag = 1
                    nDeleted = nDeleted + 1
                    If i = 1 Or i = NumIp Then
                    End If

                End If
            End If
        Next
        If nDeleted = 0 Then
            CurrentIP = 0
            If NumIp > 0 Then
                startChain = vc(1).ipChainage
                endChain = vc(NumIp).ipChainage
            End If
            Exit Sub
        End If
        ReDim newVC(NumIp - nDeleted)
        oldVC.Clear()
        nDeleted = 0
        For i = 1 To NumIp
            If vc(i).deleteFlag = 0 Then
                nDeleted = nDeleted + 1
                newVC(nDeleted) = vc(i)
            Else
                oldVC.Add(vc(i))
            End If
        Next
        NumIp = nDeleted
        vc = VB6.CopyArray(newVC)
        CurrentIP = 0
        If NumIp > 0 Then
            startChain = vc(1).ipChainage
            endChain = vc(NumIp).ipChainage
        End If

    End Sub
    ' This is part of list of vc ips. If IP deleted it is not in the list but IP is changed not deleted
    Public Function oldVCID(ByVal chainage As Double) As Integer
        ' Matches within 0.001. A result of 0 tells AddIP to keep its freshly counted id.
        For Each vcRe As vcRec In oldVC
            If Math.Abs(vcRe.ipChainage - chainage) < 0.001 Then
                Return vcRe.vcID
            End If
        Next
        Return 0
    End Function
    ''' <summary>
    ''' Replaces all IPs from 1-based records. A record is kept only if it lies at least 0.003
    ''' beyond the last kept chainage, so near-duplicates and backward steps are dropped. Example:
    ''' 0, 0.002, 5 and 4 keep 0 and 5. Each kept IP gets length 0.001, protection 0 and a fresh id.
    ''' </summary>
    Public Sub addIPsFromChLevLen(ByRef data() As profileType)
        Dim i As Integer
        Dim OK As Boolean
        ReDim vc(UBound(data))
        NumIp = UBound(data)
        CurrentIP = 0
        Dim ipValue As Integer
        ipValue = 0

        Dim prevChainage As Double
        prevChainage = undefDbl

        dateAndTime = Now
        Dim thisCh As Double
        For i = 1 To UBound(data)
            thisCh = data(i).chainage
            If thisCh - prevChainage < 0.003 Then Continue For
            ipValue = ipValue + 1
            prevChainage = thisCh
            With vc(ipValue)
                On Error Resume Next

                .ipChainage = data(i).chainage
                .ipLevel = data(i).level
                If Math.Abs(.ipLevel) > 10000000000.0# Then

                End If
                .vcLen = 0.001
                .IPProtection = 0
                .ipSaved = 0
                ipCOunter = ipCOunter + 1
                .vcID = ipCOunter
            End With
        Next i
        ' Empty input returns here with NumIp already 0 from the earlier assignment and no event
        ' raised.
        If UBound(data) = 0 Then Exit Sub
        NumIp = ipValue
        ReDim Preserve vc(NumIp)

        startChain = vc(1).ipChainage
        endChain = vc(NumIp).ipChainage

        RaiseEvent affectedRange(startChain, endChain)

    End Sub

    ''' <summary>
    ''' Same filtering as the overload above, but lengths and ids come from the records. An id of 0
    ''' gets a fresh one from ipCOunter.
    ''' </summary>
    Public Sub addIPsFromChLevLen(ByRef data() As makeVCIPType)

        Dim i As Integer
        Dim OK As Boolean
        ReDim vc(UBound(data))
        NumIp = UBound(data)
        CurrentIP = 0
        Dim ipValue As Integer
        ipValue = 0

        Dim prevChainage As Double
        prevChainage = undefDbl

        Dim thisCh As Double
        For i = 1 To UBound(data)
            thisCh = data(i).chainage
            If thisCh - prevChainage < 0.003 Then Continue For
            ipValue = ipValue + 1
            prevChainage = thisCh
            With vc(ipValue)
                On Error Resume Next
                .ipChainage = data(i).chainage
                .ipLevel = data(i).level
                If Math.Abs(.ipLevel) > 10000000000.0# Then

                End If
                .vcLen = data(i).length
                .IPProtection = 0
                .ipSaved = 0
                .vcID = data(i).vcID
                If .vcID = 0 Then
                    ipCOunter = ipCOunter + 1
                    .vcID = ipCOunter
                End If
            End With
        Next i

        If UBound(data) = 0 Then Exit Sub
        NumIp = ipValue
        ReDim Preserve vc(NumIp)
        startChain = vc(1).ipChainage
        endChain = vc(NumIp).ipChainage
        dateAndTime = Now
        RaiseEvent affectedRange(startChain, endChain)


    End Sub
    ''' <summary>
    ''' Reads the lines written by convertIPsstringout: chainage, level, length, protection, saved
    ''' and id, comma separated, from index 1. Blank lines and chainages not at least 0.003 beyond
    ''' the last kept one are skipped. Val turns unreadable text into 0. The saved field is never
    ''' read, so ipSaved restarts at 0. Lines with fewer than six fields, or id 0, get a fresh id.
    ''' </summary>
    Public Sub addIPsFromfILEsTRING(ByRef data() As String)
        Dim i As Integer
        Dim OK As Boolean
        ReDim vc(UBound(data))
        NumIp = UBound(data)
        CurrentIP = 0
        Dim ipValue As Integer
        ipValue = 0

        Dim prevChainage As Double
        prevChainage = undefDbl

        dateAndTime = Now
        Dim strBits() As String
        Dim thisCh As Double
        For i = 1 To UBound(data)
            If Trim(data(i)) = "" Then Continue For
            strBits = Split(data(i), ",")
            thisCh = Val(strBits(0))
            If thisCh - prevChainage < 0.003 Then Continue For
            ipValue = ipValue + 1
            prevChainage = thisCh
            With vc(ipValue)
                On Error Resume Next
                .ipChainage = Val(strBits(0))
                .ipLevel = Val(strBits(1))
                If Math.Abs(.ipLevel) > 10000000000.0# Then

                End If
                .vcLen = Val(strBits(2))
                .IPProtection = Val(strBits(3))
                .ipSaved = 0
                If UBound(strBits) < 5 Then
                    ipCOunter = ipCOunter + 1
                    .vcID = ipCOunter
                Else
                    .vcID = Val(strBits(5))
                End If
                If .vcID = 0 Then
                    ipCOunter = ipCOunter + 1
                    .vcID = ipCOunter
                End If
            End With
        Next i
        ' No usable lines leaves NumIp at 0 and vc at the size set above.
        If ipValue = 0 Then NumIp = 0 : Exit Sub
        NumIp = ipValue
        ReDim Preserve vc(NumIp)
        startChain = vc(1).ipChainage
        endChain = vc(NumIp).ipChainage
        RaiseEvent affectedRange(startChain, endChain)


    End Sub
    ''' <summary>
    ''' Copies the IPs into a 1-based record array, with no text conversion despite the name.
    ''' </summary>
    Public Sub convertIPsToString(ByRef data() As makeVCIPType)

        ReDim data(NumIp)
        Dim i As Integer
        Dim out As String
        For i = 1 To NumIp
            With vc(i)
                data(i).chainage = .ipChainage
                data(i).level = .ipLevel
                data(i).length = .vcLen
                data(i).IPprotection = .IPProtection
                data(i).vcID = .vcID
                If debugMode Then
                End If
            End With
        Next i
    End Sub
    ''' <summary>
    ''' Writes each IP as six comma-terminated fields. Split then yields seven pieces, so
    ''' addIPsFromfILEsTRING finds the id at index 5. Str uses a '.' decimal separator, which Val
    ''' reads back, and its leading space for positive numbers is trimmed.
    ''' </summary>
    Public Sub convertIPsstringout(ByRef data() As String)

        ReDim data(NumIp)
        Dim i As Integer
        Dim out As String
        For i = 1 To NumIp
            With vc(i)
                out = ""
                out = out & Trim(Str(.ipChainage)) & ","
                out = out & Trim(Str(.ipLevel)) & ","
                out = out & Trim(Str(.vcLen)) & ","
                If .IPProtection <> 0 Then
                End If
                out = out & Trim(Str(.IPProtection)) & ","
                out = out & Trim(Str(.ipSaved)) & ","
                out = out & Trim(Str(.vcID)) & ","

                data(i) = out
                If debugMode Then
                End If
            End With
        Next i
    End Sub
    ''' <summary>
    ''' Rebuilds the profile around a kerb return from a start set and an end set of IPs, with undo
    ''' saving suppressed until the end. lastChainage is the end of the last start curve and
    ''' nextChainage the start of the first end curve, with -1000 and 100000 used when a set is
    ''' empty. The method string picks the rebuild, and Option Compare Text makes that match
    ''' case-insensitive.
    ''' </summary>
    Public Sub updateKerbReturnVC(ByRef startdata() As makeVCIPType, ByRef endData() As makeVCIPType, ByRef method As String, ByRef midChainage As Double)
        ignoreUndoSaveRequest()
        Dim lastStart() As vcRec

        splitData(startdata, lastStart)
        Dim nextEnd() As vcRec
        splitData(endData, nextEnd)
        Dim lastChainage As Double
        Dim nextChainage As Double
        Dim lastIPChainage As Double
        If UBound(lastStart) = 0 Then
            lastChainage = -1000
            lastIPChainage = -1000
        Else
            lastChainage = lastStart(UBound(lastStart)).ipChainage + 0.5 * lastStart(UBound(lastStart)).vcLen
            lastIPChainage = lastStart(UBound(lastStart)).ipChainage
        End If
        Dim nextLevel As Double
        Dim chainagePrevStart As Double
        If UBound(nextEnd) = 0 Then
            nextChainage = 100000
            chainagePrevStart = nextChainage
        Else
            nextChainage = nextEnd(1).ipChainage - nextEnd(1).vcLen * 0.5
            chainagePrevStart = nextEnd(1).ipChainage
        End If
        Dim ipValue As Double
        Dim ipLevel As Double
        Dim ipLengthVC As Double
        Dim lengthLine As Double
        Dim iProtect As Integer
        Dim bError As Boolean
        Dim iIPBefor As Integer
        Dim tIP As Double
        Dim tLen As Double
        Dim j As Integer
        Dim changeLen As Double
        Dim prevNo As Integer
        Dim beforeNo As Integer
        Dim bErrorCode As Boolean
        Dim message As String
        Select Case method
            Case ts(81).U, ts(81).a
                ' First method: clears everything, adds both sets, then lets computeKerb insert
                ' the IPs between them at midChainage.
                DeleteAll()

                For j = 1 To UBound(lastStart)
                    tIP = lastStart(j).ipChainage
                    tLen = lastStart(j).ipLevel
                    ipLengthVC = lastStart(j).vcLen
                    iProtect = lastStart(j).IPProtection
                    AddIP(tIP, tLen, ipLengthVC, iProtect, changeLen, VCTol, bError, False)

                Next j
                For j = 1 To UBound(nextEnd)
                    tIP = nextEnd(j).ipChainage
                    tLen = nextEnd(j).ipLevel
                    ipLengthVC = nextEnd(j).vcLen
                    iProtect = nextEnd(j).IPProtection
                    AddIP(tIP, tLen, ipLengthVC, iProtect, changeLen, VCTol, bError, False)
                Next j


                computeKerb(midChainage)
            Case ts(82).U, ts(82).a
                ' Second method: removes IPs before the start set's last curve end and after the
                ' end set's first curve start, and all protection-2 IPs across the whole span. It
                ' then re-adds both sets, and AddIP rejects any IP that now collides.
                deleteRangeKerbs(lastChainage - 10000.0#, lastChainage + 0.0001, -1)
                deleteRangeKerbs(nextChainage - 0.0001, nextChainage + 10000, -1)
                deleteRangeKerbs(lastChainage - 10000.0#, nextChainage + 10000, 2)
                For j = 1 To UBound(lastStart)
                    tIP = lastStart(j).ipChainage
                    tLen = lastStart(j).ipLevel
                    ipLengthVC = lastStart(j).vcLen
                    iProtect = lastStart(j).IPProtection
                    AddIP(tIP, tLen, ipLengthVC, iProtect, changeLen, VCTol, bError, False)

                Next j
                For j = 1 To UBound(nextEnd)
                    tIP = nextEnd(j).ipChainage
                    tLen = nextEnd(j).ipLevel
                    ipLengthVC = nextEnd(j).vcLen
                    iProtect = nextEnd(j).IPProtection
                    AddIP(tIP, tLen, ipLengthVC, iProtect, changeLen, VCTol, bError, False)
                Next j
            Case ts(83).U, ts(83).a
                deleteRangeKerbs(lastChainage - 10000.0#, lastChainage + 0.0001, -1)
                deleteRangeKerbs(nextChainage - 0.0001, nextChainage + 10000, -1)
                deleteRangeKerbs(lastChainage - 10000.0#, nextChainage + 10000, 2)
                For j = 1 To UBound(lastStart)
                    tIP = lastStart(j).ipChainage
                    tLen = lastStart(j).ipLevel
                    ipLengthVC = lastStart(j).vcLen
                    iProtect = lastStart(j).IPProtection
                    AddIP(tIP, tLen, ipLengthVC, iProtect, changeLen, VCTol, bError, False)

                Next j
                For j = 1 To UBound(nextEnd)
                    tIP = nextEnd(j).ipChainage
                    tLen = nextEnd(j).ipLevel
                    ipLengthVC = nextEnd(j).vcLen
                    iProtect = nextEnd(j).IPProtection
                    AddIP(tIP, tLen, ipLengthVC, iProtect, changeLen, VCTol, bError, False)
                Next j
                ' Third method: after the same rebuild, finds the IPs nearest the start set's last
                ' IP and the end set's first IP. There must be more than two IPs between them,
                ' otherwise a message is shown and the method returns after restoring undo saving.
                findNearest(lastIPChainage, beforeNo, iIPBefor, bErrorCode)
                findNearest(chainagePrevStart, prevNo, iIPBefor, bErrorCode)

                If prevNo - beforeNo <= 2 Then
                    message = GETTEXT(1328, "Unable to keep grades - insufficient IPs between the TP Points")
                    MsgBox((message),
                           MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkOnly _
                             , "Civil Site Design")
                    turnOnUndoSaveRequest()
                    Exit Sub

                End If
                If beforeNo > 1 Then
                    ' Passes the boundary IP together with the IPs beside it to
                    ' myUtility.RoadPtsInterpolate, then clears the cache because levels may have
                    ' been written back.
                    myUtility.RoadPtsInterpolate(vc(beforeNo - 1).ipChainage, vc(beforeNo - 1).ipLevel, vc(beforeNo).ipChainage, vc(beforeNo).ipLevel, vc(beforeNo + 1).ipChainage, vc(beforeNo + 1).ipLevel)
                    CurrentIP = 0
                End If
                If prevNo <= (NumIp - 1) Then
                    myUtility.RoadPtsInterpolate(vc(prevNo).ipChainage, vc(prevNo).ipLevel, vc(prevNo + 1).ipChainage, vc(prevNo + 1).ipLevel, vc(prevNo - 1).ipChainage, vc(prevNo - 1).ipLevel)
                    CurrentIP = 0
                End If

        End Select
        turnOnUndoSaveRequest()
    End Sub
    ''' <summary>
    ''' Converts 1-based records to vcRec with a minimum length of 0.001. Ids are not copied, so
    ''' AddIP later assigns them.
    ''' </summary>
    Private Sub splitData(ByRef startASC() As makeVCIPType, ByRef Final() As vcRec)
        ReDim Final(UBound(startASC))
        Dim i As Integer
        Dim bits() As String
        For i = 1 To UBound(startASC)
            Final(i).ipChainage = startASC(i).chainage
            Final(i).ipLevel = startASC(i).level
            Final(i).IPProtection = startASC(i).IPprotection
            Final(i).vcLen = 0.0#
            Final(i).vcLen = startASC(i).length
            If Final(i).vcLen < 0.001 Then Final(i).vcLen = 0.001
        Next i
    End Sub
    ''' <summary>
    ''' Fills the gap around chainage x between two zero-length IPs. It extends a line forward from
    ''' the earlier IP at its incoming grade and a line backward from the later IP at its outgoing
    ''' grade. If they cross in the middle half of the gap, one IP goes at the crossing. Otherwise
    ''' two IPs go on those lines at the quarter points. Returns "" on success or when there is
    ''' nothing to do, else a message.
    ''' </summary>
    Public Function computeKerb(ByRef x As Double) As String
        Dim ipNo As Integer
        Dim dMidLevel As Double
        Dim length As Double
        Dim protect As Integer
        Dim minus1 As Integer
        Dim grade As Double
        Dim grade2 As Double
        Dim chtmp1 As Double
        Dim levtmp1 As Double
        Dim grade3 As Double
        Dim chtmp2 As Double
        Dim levtmp2 As Double
        Dim grade4 As Double
        Dim ch1 As Double
        Dim h1 As Double
        Dim ch2 As Double
        Dim h2 As Double
        Dim ipOutPutChainage As Double
        Dim ipOutPutLevel As Double
        Dim ipOutPutLength As Double
        Dim ipOutPutProtectionNumber As Integer
        Dim bError As Boolean
        Dim slopeOff As Boolean
        Dim overallString As String
        Dim quarterLength As Double
        Dim distToStart As Double
        Dim message As String
        overallString = ""
        If x < testDbl Then
            Return overallString
        End If
        findNearest(x, ipNo, protect, bError)
        GetIP(ipNo, chtmp1, levtmp1, length, protect, grade3, grade2)
        If Math.Abs(x - chtmp1) < 0.001 Then
            Return overallString
        End If
        Dim nextIP As Integer
        If chtmp1 > x Then
            nextIP = ipNo
            minus1 = nextIP - 1
        Else
            minus1 = ipNo
            nextIP = minus1 + 1
        End If
        ' Both bounding IPs must be interior. The gap may not touch the first or the last IP.
        If minus1 <= 1 Then
            message = GETTEXT(1329, "Cannot insert before 1st IP - Curb Return")
            overallString = message
            Return overallString
        End If
        If nextIP >= getNumIps Then
            message = GETTEXT(1330, "Cannot insert after last IP - Curb Return")
            overallString = message
            Return overallString
        End If
        GetIP(minus1, chtmp1, levtmp1, length, protect, grade3, grade2)
        If length > 0.1 Then
            message = GETTEXT(1331, "First IP has non zero length - Curb Return")
            overallString = message
            Return overallString
        End If
        GetIP(nextIP, chtmp2, levtmp2, length, protect, grade, grade2)
        If length > 0.1 Then
            message = GETTEXT(1332, "Last IP has non zero length - Curb Return")
            overallString = message
            Return overallString
        End If


        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double

        x1 = chtmp1 + 100.0#
        y1 = levtmp1 + 100.0# * grade3
        x2 = chtmp2 - 100.0#
        y2 = levtmp2 - 100.0# * grade2
        With myUtility
            Dim iriCode As Integer
            Dim dist As Double
            If .LineIntersectPts(chtmp1, levtmp1, x1, y1, chtmp2, levtmp2, x2, y2, ipOutPutChainage, ipOutPutLevel, True, 0.0#) Then
                ' Example: IPs at 0 and 40 give a quarter length of 10 and a curve length of 2 *
                ' (10 - 0.01) = 19.98. A crossing at 18 adds one IP there, and a crossing at 5
                ' adds IPs at 10 and 30 instead. The 0.01 keeps each curve short of its neighbour.
                ' When the lines do not cross at all, the quarter-point pair is used as well.
                quarterLength = (chtmp2 - chtmp1) / 4.0#
                distToStart = quarterLength - 0.01
                If (ipOutPutChainage >= chtmp1 + quarterLength) And (ipOutPutChainage <= chtmp2 - quarterLength) Then
                    ipNo = 1
                    dist = 2.0# * distToStart
                    AddIP(ipOutPutChainage, ipOutPutLevel, dist, ipNo, ipOutPutLength, VCTol, iriCode, False)
                Else
                    quarterLength = (chtmp2 - chtmp1) / 4.0#
                    distToStart = quarterLength - 0.01
                    x1 = chtmp1 + quarterLength
                    y1 = levtmp1 + quarterLength * grade3
                    ipNo = 1
                    dist = 2.0# * distToStart
                    AddIP(x1, y1, dist, ipNo, ipOutPutLength, VCTol, iriCode, False)
                    x2 = chtmp2 - quarterLength
                    y2 = levtmp2 - quarterLength * grade2
                    ipNo = 1
                    dist = 2.0# * distToStart
                    AddIP(x2, y2, dist, ipNo, ipOutPutLength, VCTol, iriCode, False)
                End If
            Else
                quarterLength = (chtmp2 - chtmp1) / 4.0#
                distToStart = quarterLength - 0.01
                x1 = chtmp1 + quarterLength
                y1 = levtmp1 + quarterLength * grade3
                ipNo = 1
                dist = 2.0# * distToStart
                AddIP(x1, y1, dist, ipNo, ipOutPutLength, VCTol, iriCode, False)
                x2 = chtmp2 - quarterLength
                y2 = levtmp2 - quarterLength * grade2
                ipNo = 1
                dist = 2.0# * distToStart
                AddIP(x2, y2, dist, ipNo, ipOutPutLength, VCTol, iriCode, False)


            End If

            overallString = ""


        End With
        Return overallString
    End Function

    ''' <summary>
    ''' Adds heightAdjustment to every level, even when the method then returns because all fitting
    ''' parameters are near zero. Otherwise zero parameters default to cut and fill 1, minimum
    ''' length 10, sag K 16 and crest K 64, and the levels are handed to clsFormatter for fitting.
    ''' The fitted points replace all IPs, with each length shortened by 0.0005 and a fresh id.
    ''' Exceptions are logged and leave the profile as it was before replacement.
    ''' </summary>
    Public Sub vcFitting(ByRef cutFac As Double, ByRef fillFac As Double, ByRef minlen As Double, ByRef sagk As Double, ByRef crestK As Double, ByRef heightAdjustment As Double)
        Dim formatter As clsFormatter
        Dim chPPS() As Double
        Dim levPPS() As Double
        Dim i As Integer

        ' At least three array slots beyond slot 0 are required for fitting.
        If UBound(vc) < 3 Then
            getMess1 = GETTEXT(3527, "Insufficient data to fit VC")
            Exit Sub
        End If

        ReDim chPPS(UBound(vc))
        ReDim levPPS(UBound(vc))
        For i = 1 To UBound(vc)
            chPPS(i) = vc(i).ipChainage
            vc(i).ipLevel = vc(i).ipLevel + heightAdjustment
            levPPS(i) = vc(i).ipLevel
        Next
        If Math.Abs(cutFac) < 0.0001 And Math.Abs(fillFac) < 0.0001 And Math.Abs(minlen) < 0.0001 And Math.Abs(sagk) < 0.0001 And Math.Abs(crestK) < 0.0001 Then
            Exit Sub
        End If
        If Math.Abs(cutFac) <= 0.0001 Then cutFac = 1.0#
        If Math.Abs(fillFac) <= 0.0001 Then fillFac = 1.0#
        If minlen < 0.0001 Then minlen = 10.0#
        If sagk < 0.0001 Then sagk = 16.0#
        If crestK < 0.0001 Then crestK = 64.0#

        formatter = New clsFormatter
        Try
            formatter.setParameters0(chPPS, levPPS)
            formatter.setParameters1(cutFac, fillFac, 0, minlen, 20.0#)
            formatter.setParameters2(sagk, crestK, minlen, 5000.0#, 0.001, 200)
            formatter.createLabels(46387295, 56473920)
            Dim vcchainages() As Double
            Dim vcLevels() As Double
            Dim vcLength() As Double
            formatter.setUpValues(vcchainages, vcLevels, vcLength)
            ' If the formatter returns fewer than two points, a message is shown and the current
            ' IPs are kept.
            If UBound(vcchainages) < 2 Then
                getMess1 = GETTEXT(3528, "Unable to fit VC")
                MsgBox(getMess1, MsgBoxStyle.OkOnly, "Civil Site Design")
                Exit Sub
            End If

            ReDim vc(UBound(vcchainages))
            For i = 1 To UBound(vc)
                With vc(i)
                    .ipChainage = vcchainages(i)
                    .ipLevel = vcLevels(i)
                    .vcLen = vcLength(i) - 0.0005
                    ipCOunter = ipCOunter + 1
                    .vcID = ipCOunter
                End With
            Next
            dateAndTime = Now
            NumIp = UBound(vc)
            CurrentIP = 0
            startChain = vc(1).ipChainage
            endChain = vc(NumIp).ipChainage
            RaiseEvent affectedRange(startChain, endChain)
        Catch ex As Exception
            debugPrintException(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Shifts the levels of IPs whose chainage lies within the range, with 0.001 tolerance. When
    ''' ignoreProtectedIP is True, only IPs with protection 0 or 3 move, and every other protection
    ''' value stays put.
    ''' </summary>
    Public Sub AddToAllIPs(ByRef amount As Double, startch As Double, endch As Double, ByRef ignoreProtectedIP As Boolean)

        Dim i As Integer
        Dim tol As Double
        If ignoreProtectedIP Then
            For i = 1 To UBound(vc)
                tol = 0.001
                If inBetweenWithTolerance(vc(i).ipChainage, startch, endch, tol) Then
                    If vc(i).IPProtection = 0 Or vc(i).IPProtection = 3 Then
                        vc(i).ipLevel = vc(i).ipLevel + amount
                    End If
                End If
            Next

        Else
            For i = 1 To UBound(vc)
                tol = 0.001
                If inBetweenWithTolerance(vc(i).ipChainage, startch, endch, tol) Then vc(i).ipLevel = vc(i).ipLevel + amount
            Next

        End If
        CurrentIP = 0
        startChain = vc(1).ipChainage
        endChain = vc(NumIp).ipChainage

        RaiseEvent affectedRange(startChain, endChain)

    End Sub

    ''' <summary>
    ''' Same shift over every array slot. Any failure in reading the end IPs is swallowed, and the
    ''' event is skipped with it.
    ''' </summary>
    Public Sub AddToAllIPs(ByRef amount As Double, ByRef ignoreProtectedIP As Boolean)
        Dim i As Integer
        If ignoreProtectedIP Then
            For i = 1 To UBound(vc)
                If vc(i).IPProtection = 0 Or vc(i).IPProtection = 3 Then
                    vc(i).ipLevel = vc(i).ipLevel + amount
                End If
            Next i
        Else
            For i = 1 To UBound(vc)
                vc(i).ipLevel = vc(i).ipLevel + amount
            Next i
        End If
        CurrentIP = 0
        Try
            startChain = vc(1).ipChainage
            endChain = vc(NumIp).ipChainage
            RaiseEvent affectedRange(startChain, endChain)

        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Replaces all IPs from 1-based records, dropping any whose level is undefined (not above
    ''' testDbl). Ids of 0 get fresh ones.
    ''' </summary>
    Public Sub passInTempVC(ByRef tempVC() As makeVCIPType)
        ReDim vc(UBound(tempVC))

        Dim i As Integer
        Dim count As Integer
        count = 0
        For i = 1 To UBound(vc)
            If tempVC(i).level > testDbl Then
                count = count + 1
                vc(count).ipChainage = tempVC(i).chainage
                vc(count).ipLevel = tempVC(i).level
                vc(count).vcLen = tempVC(i).length
                vc(count).IPProtection = tempVC(i).IPprotection
                vc(count).vcID = tempVC(i).vcID
                If vc(count).vcID = 0 Then
                    ipCOunter = ipCOunter + 1
                    vc(count).vcID = ipCOunter
                End If
            Else

            End If
        Next
        ReDim Preserve vc(count)
        startChain = vc(1).ipChainage
        endChain = vc(count).ipChainage
        NumIp = count
        dateAndTime = Now
        RaiseEvent affectedRange(startChain, endChain)

    End Sub
    ''' <summary>
    ''' Inverse of passInTempVC, sized by UBound(vc). With no IPs it returns an array with only slot
    ''' 0.
    ''' </summary>
    Public Sub returnTempVC(ByRef tempVC() As makeVCIPType)

        If NumIp = 0 Then
            ReDim tempVC(0)
            Exit Sub
        End If
        ReDim tempVC(UBound(vc))
        Dim i As Integer
        For i = 1 To UBound(tempVC)
            tempVC(i).chainage = vc(i).ipChainage
            tempVC(i).level = vc(i).ipLevel
            tempVC(i).length = vc(i).vcLen
            tempVC(i).IPprotection = vc(i).IPProtection
            tempVC(i).vcID = vc(i).vcID
        Next

    End Sub
    ''' <summary>
    ''' Widens the given box to include the first and last IP chainages and every IP level.
    ''' </summary>
    Public Sub totalMaxMin(ByVal maxMin As clsMaxMinXY)
        Dim count As Integer
        Dim i As Integer
        count = UBound(vc)
        With maxMin
            .xMin = Math.Min(.xMin, vc(1).ipChainage)
            .xMax = Math.Max(.xMax, vc(count).ipChainage)
            For i = 1 To count
                .yMin = Math.Min(.yMin, vc(i).ipLevel)
                .yMax = Math.Max(.yMax, vc(i).ipLevel)
            Next
        End With
    End Sub
    ''' <summary>
    ''' Widens the y range with the profile levels at the box's x ends and every IP level between
    ''' them. Getlevel's last argument is its error flag, so testOK = False means the level is
    ''' valid.
    ''' </summary>
    Public Sub partialMaxMin(ByVal maxMin As clsMaxMinXY)
        Dim count As Integer
        Dim i As Integer
        count = UBound(vc)
        With maxMin
            Dim testOK As Boolean
            Dim testLevel As Double
            Dim testGrade As Double
            Dim ti1 As Integer
            Dim ti2 As Integer
            Getlevel(.xMin, testLevel, testGrade, ti1, ti2, testOK)
            If testOK = False Then
                .yMin = Math.Min(.yMin, testLevel)
                .yMax = Math.Max(.yMax, testLevel)
            End If
            Getlevel(.xMax, testLevel, testGrade, ti1, ti2, testOK)
            If testOK = False Then
                .yMin = Math.Min(.yMin, testLevel)
                .yMax = Math.Max(.yMax, testLevel)
            End If
            For i = 1 To count
                If vc(i).ipChainage >= .xMin And vc(i).ipChainage <= .xMax Then
                    .yMin = Math.Min(.yMin, vc(i).ipLevel)
                    .yMax = Math.Max(.yMax, vc(i).ipLevel)
                End If
            Next
        End With
    End Sub
    ''' <summary>The viewport layer of the design line; the viewports draw on their first layer.</summary>
    Private Const designLayerIndex As Integer = 0
    ''' <summary>
    ''' Draws the straight lines joining the IPs in cyan, then each interior curve longer than 0.1
    ''' as 20 yellow chords sampled with Getlevel, all converted to screen units through scaling.
    ''' </summary>
    Public Sub drawprofile(ByVal eyeShot As devDept.Eyeshot.ViewportLayout, ByVal scaling As clsScreenWorld)

        Dim i As Integer
        Dim x1 As Double
        Dim y1 As Double
        Dim x2 As Double
        Dim y2 As Double
        For i = 1 To UBound(vc) - 1
            x1 = scaling.world2ScreenX(vc(i).ipChainage)
            y1 = scaling.world2Screeny(vc(i).ipLevel)
            x2 = scaling.world2ScreenX(vc(i + 1).ipChainage)
            y2 = scaling.world2Screeny(vc(i + 1).ipLevel)
            Dim newLine As Line
            newLine = New Line(x1, y1, x2, y2)
            eyeShot.Entities.Add(newLine, designLayerIndex, Color.Cyan)
        Next
        Dim startCh As Double
        Dim endCh As Double
        Dim stepSize As Double
        Dim repeatCount As Integer
        Dim grade As Double
        Dim profileLevel As Double
        Dim ipNo As Integer
        Dim vcType As Integer
        Dim bError As Boolean
        For i = 2 To UBound(vc) - 1
            If vc(i).vcLen > 0.1 Then
                startCh = vc(i).ipChainage - vc(i).vcLen / 2
                endCh = vc(i).ipChainage + vc(i).vcLen / 2
                stepSize = vc(i).vcLen / 20.0#
                For repeatCount = 1 To 20
                    endCh = startCh + stepSize
                    Getlevel(startCh, y1, grade, ipNo, vcType, bError)
                    Getlevel(endCh, y2, grade, ipNo, vcType, bError)

                    x1 = scaling.world2ScreenX(startCh)
                    y1 = scaling.world2Screeny(y1)
                    x2 = scaling.world2ScreenX(endCh)
                    y2 = scaling.world2Screeny(y2)
                    Dim newLine As Line
                    newLine = New Line(x1, y1, x2, y2)
                    eyeShot.Entities.Add(newLine, 0, Color.Yellow)
                    startCh = endCh
                Next
            End If
        Next

    End Sub
    ''' <summary>
    ''' Carries the profile onto a changed alignment. Each IP chainage is mapped through
    ''' fixUpDesignChainage, and IPs that fail to map are dropped. The rest are rebuilt in a
    ''' temporary instance so AddIP's spacing and overlap rules apply again. Protection becomes 0,
    ''' and the ids are fresh ones from the temporary instance's counter. The result replaces this
    ''' profile through passInTempVC.
    ''' </summary>
    Public Sub updatedesignchainages(ByVal oldAlign As clsMyAlignment, ByVal newAlign As clsMyAlignment, ByVal reversing As Boolean)
        Dim ipnewchainages() As Double
        ReDim ipnewchainages(UBound(vc))
        Dim i As Integer
        Dim newAlignment As clsvcdotnot
        For i = 1 To UBound(vc)
            ipnewchainages(i) = vc(i).ipChainage
            If newAlign.fixUpDesignChainage(oldAlign, ipnewchainages(i), reversing) Then
            Else
                ipnewchainages(i) = undefDbl
            End If

        Next
        ' Now have a new array of chainages to add as Ips to an empty vc
        ' and integrate in design etc.
        newAlignment = New clsvcdotnot
        newAlignment.ignoreUndoSaveRequest()
        Dim ipOutPutChainage As Double
        Dim ipOutPutLevel As Double
        Dim ipOutPutLength As Double
        Dim ipOutPutProtectionNumber As Integer
        Dim bError As Boolean
        ' When reversing, the IPs are fed from last to first.
        If reversing Then
            For i = UBound(vc) To 1 Step -1
                If ipnewchainages(i) > testDbl Then
                    newAlignment.AddIP(ipnewchainages(i), vc(i).ipLevel, vc(i).vcLen, ipOutPutProtectionNumber, ipOutPutChainage, VCTol, bError, False)
                End If
            Next
        Else
            For i = 1 To UBound(vc)
                If ipnewchainages(i) > testDbl Then
                    newAlignment.AddIP(ipnewchainages(i), vc(i).ipLevel, vc(i).vcLen, ipOutPutProtectionNumber, ipOutPutChainage, VCTol, bError, False)
                End If
            Next
        End If

        Dim attempt As Integer
        attempt = newAlignment.getNumIps
        ' If nothing survived, the profile becomes a flat line at level 100 from the new
        ' alignment's start station to its end station.
        If attempt = 0 Then
            newAlignment.AddIP(newAlign.startingStation, 100.0#, 0.0#, ipOutPutProtectionNumber, ipOutPutChainage, VCTol, bError, False)
            newAlignment.AddIP(newAlign.endingStation, 100.0#, 0.0#, ipOutPutProtectionNumber, ipOutPutChainage, VCTol, bError, False)
            Dim vcarray() As makeVCIPType
            Dim chain As Double
            Dim level As Double
            Dim length As Double
            Dim prot As Integer
            newAlignment.convertIPsToString(vcarray)
            passInTempVC(vcarray)
            Exit Sub
        End If
        Dim chain1 As Double
        Dim level1 As Double
        Dim length1 As Double
        Dim prot1 As Integer
        Dim grade1 As Double
        Dim grade2 As Double
        newAlignment.GetIP(1, chain1, level1, length1, prot1, grade1, grade2)
        ' If the first curve does not reach the new start station, a zero-length IP is added there
        ' at the first level. The end station is handled the same way with the last level.
        If chain1 - length1 / 2 > newAlign.startingStation Then
            newAlignment.AddIP(newAlign.startingStation, level1, 0, ipOutPutProtectionNumber, ipOutPutChainage, VCTol, bError, False)
        End If
        attempt = newAlignment.getNumIps
        newAlignment.GetIP(attempt, chain1, level1, length1, prot1, grade1, grade2)
        If chain1 + length1 / 2 < newAlign.endingStation Then
            newAlignment.AddIP(newAlign.endingStation, level1, 0, ipOutPutProtectionNumber, ipOutPutChainage, VCTol, bError, False)
        End If
        newAlignment.turnOnUndoSaveRequest()
        Dim d() As makeVCIPType
        newAlignment.convertIPsToString(d)
        passInTempVC(d)

    End Sub
    ''' <summary>
    ''' Joins the per-IP lines, ending each with '|'. breakString reads the result back.
    ''' </summary>
    Public Function makeString() As String
        Dim oStrings() As String
        convertIPsstringout(oStrings)
        Dim theString As String
        theString = ""
        Dim i As Integer
        For i = 1 To UBound(oStrings)
            theString = theString & oStrings(i) & "|"
        Next
        Return theString
    End Function
    ''' <summary>
    ''' Shifts the pieces to start at index 1, as addIPsFromfILEsTRING expects. The empty piece
    ''' after the trailing '|' is skipped there.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim quickArray() As String
        Dim bits() As String
        Dim i As Integer

        quickArray = Split(data, "|")
        ReDim bits(UBound(quickArray) + 1)
        For i = 0 To UBound(quickArray)
            bits(i + 1) = quickArray(i)
        Next
        addIPsFromfILEsTRING(bits)
    End Sub
    ''' <summary>
    ''' Rebuilds VCAsLines in ascending chainage order. For each IP it adds the straight run from
    ''' the end of the previous curve to the start of this curve. A curve longer than
    ''' standardSpacing is then split into vcPoints chords, and a shorter non-zero curve into two
    ''' chords meeting at the IP. Lengths of 0.001 or less count as zero, so straight runs then
    ''' reach the IP itself. Only the level output of each Getlevel call is used.
    ''' </summary>
    Public Sub computeVcAsLines(ByVal standardSpacing As Double,
                                ByVal vcPoints As Integer)
        VCAsLines = New List(Of clsVehicleShape0)
        Dim lenToUse As Double
        Dim uLen As Double
        Dim interval As Double
        Dim ch As Double
        Dim forward As Boolean
        Dim newSection As clsVehicleShape0
        Dim incChainage As Double
        For i = 2 To NumIp
            newSection = New clsVehicleShape0
            With newSection
                lenToUse = vc(i - 1).vcLen
                If lenToUse <= 0.001 Then lenToUse = 0.0

                .x1 = vc(i - 1).ipChainage + lenToUse * 0.5
                Getlevel(.x1, .y1, uLen, forward, interval, forward)

                lenToUse = vc(i).vcLen
                If lenToUse <= 0.001 Then lenToUse = 0.0

                .x2 = vc(i).ipChainage - lenToUse * 0.5
                Getlevel(.x2, .y2, uLen, forward, interval, forward)

            End With
            VCAsLines.Add(newSection)

            If vc(i).vcLen > standardSpacing Then
                ch = vc(i).ipChainage - vc(i).vcLen * 0.5
                incChainage = vc(i).vcLen / vcPoints
                For j As Integer = 1 To vcPoints
                    newSection = New clsVehicleShape0
                    With newSection
                        .x1 = ch
                        Getlevel(.x1, .y1, uLen, interval, forward, forward)
                        ch = ch + incChainage
                        .x2 = ch
                        Getlevel(.x2, .y2, uLen, interval, forward, forward)
                    End With
                    VCAsLines.Add(newSection)
                Next
            Else
                lenToUse = vc(i).vcLen
                If lenToUse <= 0.001 Then lenToUse = 0.0
                If lenToUse > 0.0001 Then
                    newSection = New clsVehicleShape0
                    With newSection
                        .x1 = vc(i).ipChainage - lenToUse * 0.5
                        Getlevel(.x1, .y1, uLen, interval, forward, forward)
                        .x2 = vc(i).ipChainage
                        Getlevel(.x2, .y2, uLen, interval, forward, forward)
                    End With
                    VCAsLines.Add(newSection)
                    newSection = New clsVehicleShape0
                    With newSection
                        .x1 = vc(i).ipChainage
                        Getlevel(.x1, .y1, uLen, interval, forward, forward)
                        .x2 = vc(i).ipChainage + lenToUse * 0.5
                        Getlevel(.x2, .y2, uLen, interval, forward, forward)
                    End With
                    VCAsLines.Add(newSection)

                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Returns 0 for an empty profile. The chainage accessors below return undefDbl instead.
    ''' </summary>
    Public Function getEndLevel() As Double
        If NumIp = 0 Then Return 0.0
        Return vc(NumIp).ipLevel
    End Function
    Public Function getStartLevel() As Double
        If NumIp = 0 Then Return 0.0
        Return vc(1).ipLevel
    End Function
    Public Function lastChainageValue() As Double
        If NumIp = 0 Then Return undefDbl
        Return vc(NumIp).ipChainage
    End Function
    Public Function firstChainageValue() As Double
        If NumIp = 0 Then Return undefDbl
        Return vc(1).ipChainage
    End Function
    ''' <summary>
    ''' False for the end IPs, which have no curve. Otherwise isSag is True when the grade increases
    ''' across the IP. Example: g1 = -0.02 and g2 = 0.03 give 0.05 &gt; 0, a sag.
    ''' </summary>
    Public Function ipType(ByVal ipNo As Integer, ByRef isSag As Boolean) As Boolean
        Dim dy As Double
        Dim grade1 As Double
        Dim grade2 As Double
        Dim ch As Double
        Dim lev As Double
        Dim length As Double
        Dim prot As Integer
        If ipNo <= 1 Then Return False
        If ipNo >= NumIp Then Return False
        GetIP(ipNo, ch, lev, length, prot, grade1, grade2)
        dy = grade2 - grade1
        If dy > 0.0 Then
            isSag = True
        Else
            isSag = False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Copies each vcRec, which is a structure, into a new array of the clone, so edits to either
    ''' instance do not affect the other. The clone's cache starts invalid.
    ''' </summary>
    Public Sub deepClone(ByVal newVC As clsvcdotnot)
        Try
            newVC.vc = New vcRec(UBound(vc)) {}
            For i = 1 To UBound(vc)
                newVC.vc(i) = vc(i)
            Next
            newVC.startChain = startChain
            newVC.endChain = endChain
            newVC.NumIp = NumIp
            newVC.CurrentIP = 0
        Catch ex As Exception
            newVC.vc = New vcRec(0) {}
            newVC.startChain = startChain
            newVC.endChain = endChain
            newVC.NumIp = NumIp
            newVC.CurrentIP = 0
        End Try
    End Sub
    ''' <summary>
    ''' Reads grid rows that have a chainage into a list with a dummy entry at slot 0, so the array
    ''' is 1-based. It sorts them by chainage and adds each through AddIP on top of the existing
    ''' IPs, with protection 0. A row with no level is marked 99 and, after sorting, takes the level
    ''' of the row before it. A run of blank rows therefore carries one level forward, and the end
    ''' rows keep 0.
    ''' </summary>
    Public Sub readFromVCGridFlex(ByVal flex As DataGridView)
        Dim newip As vcRec
        Dim arrayOfIps As List(Of vcRec)
        Dim i As Integer
        Dim row As DataGridViewRow
        arrayOfIps = New List(Of vcRec)
        newip = New vcRec
        newip.ipChainage = undefDbl
        arrayOfIps.Add(newip)
        For i = 0 To flex.Rows.Count - 1
            row = flex.Rows(i)
            If Trim(row.Cells("colDistA").Value) <> "" Then
                newip = New vcRec
                newip.ipChainage = Val(row.Cells("colDistA").Value)
                If Trim(row.Cells("colLevelA").Value) = "" Then
                    newip.ipLevel = 0.0#
                    newip.IPProtection = 99
                Else
                    newip.ipLevel = Val(row.Cells("colLevelA").Value)
                    ' No need for protection of Ip as level explicit
                End If
                newip.vcLen = Val(row.Cells("colVCLengthA").Value)
                arrayOfIps.Add(newip)
            End If
        Next i
        Dim theArray() As vcRec
        theArray = arrayOfIps.ToArray

        pbsortvc(theArray, UBound(theArray))
        Dim addedOK As Boolean

        Dim nChanged As Integer
        Dim length As Double
        Dim changed As Boolean
        For i = 1 To UBound(theArray)
            If theArray(i).IPProtection = 99 Then
                theArray(i).IPProtection = 0
                If i = 1 Or i = UBound(theArray) Then
                Else
                    theArray(i).ipLevel = theArray(i - 1).ipLevel
                End If
            End If
            Call AddIP(theArray(i).ipChainage, theArray(i).ipLevel, theArray(i).vcLen, nChanged, length, VCTol, changed, False)
        Next


    End Sub
    ''' <summary>
    ''' IPs marked 99 take the level of the IP before them. Going in ascending order lets
    ''' consecutive marked IPs inherit the same level. IP 1 is never changed.
    ''' </summary>
    Public Sub assignLevelToInsertedIP()
        Dim i As Integer
        For i = 2 To NumIp
            If vc(i).IPProtection = 99 Then
                vc(i).IPProtection = 0
                vc(i).ipLevel = vc(i - 1).ipLevel
            End If
        Next
    End Sub
    ''' <summary>
    ''' Adds IPs from the list in order, starting at element 1, so element 0 must be a placeholder.
    ''' When merge is False, the count is zeroed first so the list replaces the profile. Rejected
    ''' IPs are silently skipped.
    ''' </summary>
    Public Sub addNewIps(ByVal tempvc As List(Of vcRecTYPE), ByVal merge As Boolean)
        Dim ipArray() As vcRecTYPE
        ipArray = tempvc.ToArray
        Dim ipOutPutLengthN As Double
        Dim ipOutPutProtectionNumber As Integer
        Dim bError As Boolean
        If Not merge Then NumIp = 0


        dateAndTime = Now
        For i = 1 To UBound(ipArray)
            AddIP(ipArray(i).chain, ipArray(i).level, ipArray(i).length, ipOutPutProtectionNumber, ipOutPutLengthN, VCTol, bError, False)
        Next
    End Sub
    ''' <summary>
    ''' Sorts by ascending chainage between minRow and MaxRow. It uses gaps that halve each pass,
    ''' and within a gap it repeats bubble-style passes that stop at the last swap position. Equal
    ''' chainages may change relative order.
    ''' </summary>
    Private Sub pbsortvc(ByRef SortArray() As vcRec, ByVal MaxRow As Integer, Optional ByVal minRow As Integer = 1)
        Dim lX As Integer
        Dim lwidth As Integer
        Dim lSwitch As Integer
        Dim lLimit As Integer
        Dim dHold As vcRec
        lwidth = ((MaxRow - minRow) + 1) \ 2
        Do While lwidth > 0
            lLimit = MaxRow - lwidth
            Do
                lSwitch = 0
                For lX = minRow To lLimit
                    If (SortArray(lX).ipChainage > SortArray(lX + lwidth).ipChainage) Then
                        dHold = SortArray(lX)
                        SortArray(lX) = SortArray(lX + lwidth)
                        SortArray(lX + lwidth) = dHold
                        lSwitch = lX
                    End If
                Next
                lLimit = lSwitch - lwidth
            Loop Until lSwitch = 0
            lwidth = lwidth \ 2
        Loop
    End Sub
    ''' <summary>
    ''' Shortens each interior curve so it reaches neither the start of the next curve nor the end
    ''' of the previous one. It works left to right using the neighbours' current lengths, so a
    ''' curve already shortened affects the next. Example: an IP at 200 with length 100 and a next
    ''' curve starting at 240 gives 80.
    ''' </summary>
    Public Sub adjustOverlaps()
        Dim leng As Double
        Dim chCount As Integer
        Dim chainage1 As Double
        Dim chainage2 As Double
        For chCount = 2 To NumIp - 1
            chainage1 = vc(chCount - 1).ipChainage + vc(chCount - 1).vcLen * 0.5
            chainage2 = vc(chCount + 1).ipChainage - vc(chCount + 1).vcLen * 0.5
            leng = Math.Abs(vc(chCount).ipChainage - chainage2) * 2.0#
            If leng < vc(chCount).vcLen Then
                vc(chCount).vcLen = leng
                changed(chCount)
            End If
            leng = Math.Abs(vc(chCount).ipChainage - chainage1) * 2.0#
            If leng < vc(chCount).vcLen Then
                vc(chCount).vcLen = leng
                changed(chCount)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reports "START   " when the curve of an interior IP runs into the previous curve, and "END"
    ''' when it runs into the next, with 0.002 slack. Both can appear together, and "" means
    ''' neither.
    ''' </summary>
    Public Function overlaps(ByVal IPNo As Integer) As String
        Dim leng As Double
        Dim chCount As Integer
        Dim chainage1 As Double
        Dim chainage2 As Double
        Dim message As String
        message = ""
        chCount = IPNo
        chainage1 = vc(chCount - 1).ipChainage + vc(chCount - 1).vcLen * 0.5
        chainage2 = vc(chCount + 1).ipChainage - vc(chCount + 1).vcLen * 0.5
        leng = Math.Abs(vc(chCount).ipChainage - chainage1) * 2.0# - 0.002
        If leng < vc(chCount).vcLen Then
            message = "START   "
        End If
        leng = Math.Abs(vc(chCount).ipChainage - chainage2) * 2.0# - 0.002
        If leng < vc(chCount).vcLen Then
            message = message & "END"
        End If
        Return message
    End Function
    ''' <summary>
    ''' True when every level is within 0.0002 of the first. flatlevel is set only in that case.
    ''' </summary>
    Public Function isFlat(ByRef flatlevel As Double) As Boolean

        For i = 2 To NumIp
            If Math.Abs(vc(i).ipLevel - vc(1).ipLevel) > 0.0002 Then
                Return False
            End If
        Next
        flatlevel = vc(1).ipLevel
        Return True
    End Function
    Private _canDrawLines As Boolean
    Private _canDrawText As Boolean
    Private _addToConstraintCombo As Boolean
    Public Property canDrawLines As Boolean Implements IVGEDisplay.canDrawLines
        Get
            Return _canDrawLines
        End Get
        Set(value As Boolean)
            _canDrawLines = value
        End Set
    End Property
    Public Property candrawText As Boolean Implements IVGEDisplay.candrawText
        Get
            Return _canDrawText
        End Get
        Set(value As Boolean)
            _canDrawText = value
        End Set
    End Property
    Public Property addToConstraintCombo As Boolean Implements IVGEDisplay.addToConstraintCombo
        Get
            Return _addToConstraintCombo
        End Get
        Set(value As Boolean)
            _addToConstraintCombo = value
        End Set
    End Property
    Private _checkExtents As Boolean
    Public Property checkExtents As Boolean Implements IVGEDisplay.checkExtents
        Get
            Return _checkExtents
        End Get
        Set(value As Boolean)
            _checkExtents = value
        End Set
    End Property
    Public Function canDraw(ByVal item As VGEDrawItems) As Boolean Implements IVGEDisplay.canDraw
        Dim answer As Boolean
        Return answer

    End Function
    ''' <summary>
    ''' Draws a marker at every IP in view, in the protected colour when its protection is 9. It
    ''' draws the tangent from the end of the previous curve to the start of this one, short ticks
    ''' along both grades at a quarter of the curve length, and the curve as chords through 21
    ''' sampled levels. When plothighlow is set, it also marks and labels the curve's turning point.
    ''' Drawing stops after the first curve that runs past the right edge of the view.
    ''' </summary>
    Public Sub drawlines(ByVal eyeshwr As clsEyeShotWrapper, ByVal drawStuff As clsVGEDrawingParam) Implements IVGEDisplay.drawlines

        Dim ix As Integer
        Dim c1 As Double
        Dim fromy As Double
        Dim fromx As Double
        Dim toy As Double
        Dim tox As Double
        Dim toy1 As Double
        Dim tox1 As Double
        Dim currentColour As Integer
        Dim low As Integer
        Dim high As Integer
        Dim maxdb As Double
        Dim mindb As Double
        Dim grade1 As Double
        Dim grade2 As Double
        Dim hicolor As Integer
        Dim hi As Integer
        Dim datafilepath As String
        Dim message As String
        Dim len As Double
        Dim iHigh As Integer
        Dim status As Boolean
        Dim dblHighLowX As Double
        Dim dblHighLowY As Double
        Dim j As Integer
        Dim testOK As Boolean
        Dim testOK1 As Boolean

        Dim vertHeight As Double
        Dim maxX As Double
        Dim minX As Double
        Dim breakX As Double
        Dim middleX As Double
        Dim gradeBreakChainage As Double
        Dim plotTextHeight As Double
        Dim breakValue As Double
        Dim gradeBreakValue As Double
        Dim breakChainage As Double
        Dim ipNoReturn As Integer
        Dim ipNo As Integer
        Dim incHighLow As Boolean
        incHighLow = False
        If getNumIps <= 1 Then Exit Sub

        Dim vcLen As Double
        Dim distToStart As Double
        Dim vcShowHeight As String
        Dim vcShowChainage As String
        Dim displayText As clsHorizontalText
        ' Text sizes are measured before drawing, so the turning-point labels can sit a fixed
        ' pixel offset above the axis.
        displayText = New clsHorizontalText
        With displayText
            .testText = "AAA"
            .textHeightPixels = drawStuff.gradeFontHeight
            .textClearanceAbove = 2.0#
            .textClearanceBelow = 2.0#
        End With
        eyeshwr.calculateHorizontalTextSize(displayText)
        vertHeight = 10.0#
        Dim gradeTextOffset As Integer
        gradeTextOffset = CInt(vertHeight + 2.0# * displayText.textTotalHeight)
        Dim heightText As clsVerticalText
        heightText = New clsVerticalText
        Dim ht As Double
        ht = drawStuff.plotTextHeight
        With heightText
            .testText = "9999999999"
            .textHeightPixels = ht
            .textClearanceBelow = 2.0#
            .textClearanceAbove = 2.0#
        End With
        eyeshwr.calculateVerticalTextHeight(heightText)
        Dim leftChainage As Double
        Dim rightCHainage As Double
        Dim vcStart As Integer
        Dim vcEnd As Integer
        leftChainage = eyeshwr.worldLeft
        rightCHainage = eyeshwr.worldRight
        currentColour = myColours(2).RGB
        hicolor = myColours(4).RGB
        If incHighLow Then
            vcStart = ipNo - 2
            vcEnd = ipNo + 2
            If vcStart < 1 Then vcStart = 1
            If vcEnd > getNumIps Then vcEnd = getNumIps
        Else
            vcStart = 1
            vcEnd = getNumIps
        End If
        Dim prtFlag As Boolean
        For ipNo = vcStart To vcEnd
            ' vertHeight receives the incoming grade and grade2 the outgoing grade, so they give
            ' the curve start and end levels from the IP. The end IPs are treated as having no
            ' curve.
            GetIP(ipNo, fromx, fromy, vcLen, low, vertHeight, grade2)

            maxX = fromy
            If ipNo = 1 Or ipNo = getNumIps Then vcLen = 0

            If fromx >= leftChainage And fromx <= rightCHainage Then
                If low <> 9 Then
                    eyeshwr.drawPoint(fromx, fromy, 5.0#, drawStuff.cVgeHighPoint, 0)
                Else
                    eyeshwr.drawPoint(fromx, fromy, 5.0#, drawStuff.cVGEProtected, 0)
                End If

            End If
            If ipNo = vcStart Then
                tox1 = fromx
                toy1 = fromy
            Else
                ' Curve start level is the IP level minus half the length times the incoming
                ' grade. The tangent runs to it from (tox1, toy1), the end of the previous curve.
                tox = fromx - vcLen * 0.5
                toy = fromy - vcLen * 0.5 * vertHeight
                If toy > testDbl And toy1 > testDbl Then
                    eyeshwr.drawLine(tox, toy, tox1, toy1, 0, drawStuff.cVgeDesignLineTangent, 1)
                End If

            End If
            If ipNo > 1 Then
                currentColour = myColours(7).RGB
                tox = fromx - vcLen * 0.25
                toy = fromy - vcLen * 0.25 * vertHeight
                eyeshwr.drawLine(tox, toy, fromx, fromy, 0, drawStuff.cVgeDesignLineIPMarker, 1)
                tox = fromx + vcLen * 0.25
                toy = fromy + vcLen * 0.25 * grade2
                eyeshwr.drawLine(tox, toy, fromx, fromy, 0, drawStuff.cVgeDesignLineIPMarker, 1)
                hicolor = myColours(4).RGB
                ' The samples start at the curve start, because breakChainage begins one step
                ' before it, and step by length/20 to the curve end. After the loop, (tox1, toy1)
                ' holds the curve end for the next tangent.
                gradeBreakValue = vcLen / 20.0#
                breakChainage = fromx - vcLen * 0.5 - gradeBreakValue
                For j = 1 To 21
                    breakChainage = breakChainage + gradeBreakValue
                    Getlevel(breakChainage, fromy, vertHeight, ipNoReturn, low, prtFlag)
                    If fromy < testDbl Then
                    End If
                    If fromy > testDbl And toy1 > testDbl Then
                        eyeshwr.drawLine(tox1, toy1, breakChainage, fromy, 0, drawStuff.cVgeDesignLineVC, 1)
                    End If
                    tox1 = breakChainage
                    toy1 = fromy
                    If tox1 > rightCHainage Then
                        Exit For
                    End If
                Next j

                If drawStuff.vcShowHighLow > fromx - vcLen * 0.5 _
                    And drawStuff.vcShowHighLow < fromx + vcLen * 0.5 Then
                    status = True
                Else
                    status = False
                End If
                If drawStuff.plothighlow Then

                    ' hiX and hiY arrive in mindb and maxdb, and a non-zero hi means a turning
                    ' point exists. maxX still holds the IP level, so a turning point above it is
                    ' labelled L (low) and one below it H (high).
                    Call GetHiLow(ipNo, mindb, maxdb, hi)
                    If hi Then
                        eyeshwr.drawPoint(mindb, maxdb, 7.0#, drawStuff.cVgeLowPoint, 0)
                        vcShowChainage = Trim(myUtility.fPbFormat(mindb, 10, 3))
                        vcShowChainage = "Ch " & vcShowChainage
                        eyeshwr.drawTextYPixels(vcShowChainage, mindb, gradeTextOffset, heightText.textHeightPixels, Math.PI / 2, False, CType(2, textAlignment), drawStuff.cVgeHighPoint)
                        vcShowHeight = Trim(myUtility.fPbFormat(maxdb, 10, 3))
                        If maxdb > maxX Then
                            vcShowHeight = "L " & vcShowHeight
                        Else
                            vcShowHeight = "H " & vcShowHeight
                        End If
                        mindb = mindb + heightText.textClearanceBelowScaled
                        eyeshwr.drawTextYPixels(vcShowHeight, mindb, gradeTextOffset, heightText.textHeightPixels, Math.PI / 2, False, CType(11, textAlignment), drawStuff.cVgeHighPoint)
                    End If
                End If
                If tox1 > rightCHainage Then Exit Sub
            End If
        Next

    End Sub
    Public Sub drawText(ByVal item As VGEDrawItems, ByVal eyeshwr As clsEyeShotWrapper, ByVal drawStuff As clsVGEDrawingParam) Implements IVGEDisplay.drawText
    End Sub
    ''' <summary>
    ''' Widens the given extents with the first and last chainages and all IP levels. Nothing
    ''' happens when extent checking is off or fewer than two IPs exist.
    ''' </summary>
    Public Sub fullExtents(ByRef xmin As Double, ByRef ymin As Double, ByRef xmax As Double, ByRef ymax As Double) Implements IVGEDisplay.fullExtents
        If checkExtents = False Then Exit Sub
        If NumIp < 2 Then Exit Sub
        xmin = Math.Min(xmin, vc(1).ipChainage)
        xmax = Math.Max(xmax, vc(NumIp).ipChainage)
        For i = 1 To NumIp
            ymin = Math.Min(ymin, vc(i).ipLevel)
            ymax = Math.Max(ymax, vc(i).ipLevel)
        Next
    End Sub
    ''' <summary>
    ''' Widens the y range with the levels at both x limits and the IP levels within them. The loop
    ''' stops at the first IP at or past xright, since later IPs lie further right.
    ''' </summary>
    Public Sub xrangeExtents(ByVal xleft As Double, ByVal xright As Double, ByRef ymin As Double, ByRef ymax As Double) Implements IVGEDisplay.xrangeExtents
        If checkExtents = False Then Exit Sub
        If NumIp < 2 Then Exit Sub
        Dim testLevel As Double
        If getLevel(xleft, testLevel) Then
            ymin = Math.Min(ymin, testLevel)
            ymax = Math.Max(ymax, testLevel)
        End If
        If getLevel(xright, testLevel) Then
            ymin = Math.Min(ymin, testLevel)
            ymax = Math.Max(ymax, testLevel)
        End If
        For i = 1 To NumIp
            If inBetweenWithTolerance(vc(i).ipChainage, xleft, xright, 0.001) Then
                ymin = Math.Min(ymin, vc(i).ipLevel)
                ymax = Math.Max(ymax, vc(i).ipLevel)
            End If
            If vc(i).ipChainage >= xright Then Exit Sub
        Next
    End Sub
    ''' <summary>
    ''' True when Getlevel reported no error.
    ''' </summary>
    Public Function getLevel(ByVal chainage As Double, ByRef level As Double) As Boolean Implements IVGEDisplay.getLevel
        Dim grade As Double
        Dim ipNo As Integer
        Dim ipType As Integer
        Dim bError As Boolean
        Getlevel(chainage, level, grade, ipNo, ipType, bError)
        Return (Not bError)
    End Function
    ''' <summary>
    ''' Coefficients of the curve Getlevel last built, as comma-separated "G17" text.
    ''' </summary>
    Public Function returnABC() As String
        Return a.ToString("G17") & "," & B.ToString("G17") & "," & c.ToString("G17")
    End Function
    Public ReadOnly Property getStart As Double Implements IVGEDisplay.getStart
        Get
            Return startChain
        End Get
    End Property
    ''' <summary>
    ''' True when the chainage lies within the IP's curve span, with 0.001 tolerance. Short curves
    ''' are widened to 0.5, so a zero-length curve at 100 covers 99.75 to 100.25.
    ''' </summary>
    Public Function inRange(ByVal ipno As Integer, ByVal chainage As Double) As Boolean
        Dim vcLen, dataFrom As Double, datato As Double
        vcLen = vc(ipno).vcLen
        If vcLen < 0.5 Then vcLen = 0.5
        dataFrom = vc(ipno).ipChainage - vcLen * 0.5
        datato = dataFrom + vcLen

        If inBetweenWithTolerance(chainage, dataFrom, datato, 0.001) Then
            Return True

        End If
        Return False
    End Function

    ''' <summary>
    ''' True when the range from chainage1 to chainage2 overlaps the IP's curve span, widened to at
    ''' least 0.5 like the other overload.
    ''' </summary>
    Public Function inRange(ByVal ipno As Integer, ByVal chainage1 As Double, ByVal chainage2 As Double) As Boolean
        Dim vcLen, dataFrom As Double, datato As Double
        vcLen = vc(ipno).vcLen
        If vcLen < 0.5 Then vcLen = 0.5
        dataFrom = vc(ipno).ipChainage - vcLen * 0.5
        datato = dataFrom + vcLen
        If dataFrom > chainage2 Then Return False
        If datato < chainage1 Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Returns the IP number when the point lies within tolerance of the profile level and inside
    ''' the nearest IP's curve span (at least 0.5 wide). Otherwise it returns 0.
    ''' </summary>
    Public Function snapto(ByVal chainage As Double, ByVal level As Double, ByVal tolerance As Double) As Integer
        Dim height As Double
        getLevel(chainage, height)
        If Math.Abs(height - level) > tolerance Then Return 0
        Dim ipNo As Integer
        Dim protect As Integer
        Dim bError As Boolean
        findNearest(chainage, ipNo, protect, bError)
        If bError Then Return 0
        If inRange(ipNo, chainage) Then Return ipNo

        Return 0
    End Function
    ''' <summary>
    ''' Describes one curve with the same coefficients Getlevel uses, plus the IP, both neighbours
    ''' and both curve ends. startCh.y is the incoming tangent level at the curve start. The IP must
    ''' be interior, because the neighbours are read without checks.
    ''' </summary>
    Public Function returnCurrentVCFROMIP(ByVal IPNo As Integer) As clsOneVC
        Dim vcStartChainage As Double
        Dim vcEndChainage As Double
        Dim vcchainage As Integer
        Dim dyHalf As Double

        vcchainage = IPNo
        vcStartChainage = vc(vcchainage).ipChainage - vc(vcchainage).vcLen * 0.5
        vcEndChainage = vc(vcchainage).ipChainage + vc(vcchainage).vcLen * 0.5
        Dim vcans As New clsOneVC
        With vcans
            .ipNO = vcchainage
            .IP.x = vc(vcchainage).ipChainage
            .IP.y = vc(vcchainage).ipLevel
            .prevIP.x = vc(vcchainage - 1).ipChainage
            .prevIP.y = vc(vcchainage - 1).ipLevel
            .nextIP.x = vc(vcchainage + 1).ipChainage
            .nextIP.y = vc(vcchainage + 1).ipLevel
            .startCh.x = vcStartChainage
            .endCh.x = vcEndChainage
            If vc(vcchainage).ipChainage <> vc(vcchainage - 1).ipChainage Then
                .currentInGrade = (vc(vcchainage).ipLevel - vc(vcchainage - 1).ipLevel) / (vc(vcchainage).ipChainage - vc(vcchainage - 1).ipChainage)
            Else
                .currentInGrade = 0.0#
            End If
            If vc(vcchainage + 1).ipChainage <> vc(vcchainage).ipChainage Then
                .currentOutGrade = (vc(vcchainage + 1).ipLevel - vc(vcchainage).ipLevel) / (vc(vcchainage + 1).ipChainage - vc(vcchainage).ipChainage)
            Else
                .currentOutGrade = 0.0#
            End If
            dyHalf = vc(vcchainage).vcLen / 2.0#
            If dyHalf < 0.0006 Then dyHalf = 0.0005
            .b = (.currentInGrade + .currentOutGrade) / 2.0#
            .a = (.currentOutGrade - .b) / (2.0# * dyHalf)
            .endCh.y = vc(vcchainage).ipLevel + .currentOutGrade * dyHalf
            .startCh.y = vc(vcchainage).ipLevel - .currentInGrade * dyHalf
            .c = .endCh.y - .a * dyHalf * dyHalf - .b * dyHalf
        End With
        Return vcans
    End Function
    ''' <summary>
    ''' Returns the first interior curve whose span, with 0.001 tolerance, contains the chainage. It
    ''' returns Nothing outside the profile or on a tangent.
    ''' </summary>
    Public Function returnCurrentVC(ByVal chainage As Double) As clsOneVC


        If chainage < vc(1).ipChainage Then Return Nothing
        If chainage > vc(NumIp).ipChainage Then Return Nothing
        Dim j As Integer
        Dim vcStartChainage As Double
        Dim vcEndChainage As Double
        Dim vcchainage As Integer
        Dim dyHalf As Double
        For j = 2 To NumIp - 1
            vcStartChainage = vc(j).ipChainage - vc(j).vcLen * 0.5
            vcEndChainage = vc(j).ipChainage + vc(j).vcLen * 0.5
            If inBetweenWithTolerance(chainage, vcStartChainage, vcEndChainage, 0.001) Then
                Dim chosenOne As New clsOneVC
                With chosenOne
                    vcchainage = j
                    .ipNO = vcchainage
                    .IP.x = vc(vcchainage).ipChainage
                    .IP.y = vc(vcchainage).ipLevel
                    .prevIP.x = vc(vcchainage - 1).ipChainage
                    .prevIP.y = vc(vcchainage - 1).ipLevel
                    .nextIP.x = vc(vcchainage + 1).ipChainage
                    .nextIP.y = vc(vcchainage + 1).ipLevel
                    .startCh.x = vcStartChainage
                    .endCh.x = vcEndChainage
                    If vc(vcchainage).ipChainage <> vc(vcchainage - 1).ipChainage Then
                        .currentInGrade = (vc(vcchainage).ipLevel - vc(vcchainage - 1).ipLevel) / (vc(vcchainage).ipChainage - vc(vcchainage - 1).ipChainage)
                    Else
                        .currentInGrade = 0.0#
                    End If
                    If vc(vcchainage + 1).ipChainage <> vc(vcchainage).ipChainage Then
                        .currentOutGrade = (vc(vcchainage + 1).ipLevel - vc(vcchainage).ipLevel) / (vc(vcchainage + 1).ipChainage - vc(vcchainage).ipChainage)
                    Else
                        .currentOutGrade = 0.0#
                    End If
                    dyHalf = vc(vcchainage).vcLen / 2.0#
                    If dyHalf < 0.0006 Then dyHalf = 0.0005
                    .b = (.currentInGrade + .currentOutGrade) / 2.0#
                    .a = (.currentOutGrade - .b) / (2.0# * dyHalf)
                    .endCh.y = vc(vcchainage).ipLevel + .currentOutGrade * dyHalf
                    .startCh.y = vc(vcchainage).ipLevel - .currentInGrade * dyHalf
                    .c = .endCh.y - .a * dyHalf * dyHalf - .b * dyHalf
                End With
                Return chosenOne
            End If

        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Checks whether IP ipNo could sit at ipchainage. The chainage must stay 0.003 clear of the
    ''' end of the previous curve and the start of the next, with 0.001 tolerance, and the IP's own
    ''' length is ignored. Example: a previous curve ending at 120 and a next curve starting at 170
    ''' allow 120.003 to 169.997. A window that closes up returns False.
    ''' </summary>
    Public Function newIPChOK(ByVal ipNo As Integer, ByVal ipchainage As Double) As Boolean
        Dim startOfVC As Double
        Dim endOfVC As Double
        Dim previous As Integer
        Dim nextip As Integer
        nextip = ipNo + 1
        previous = ipNo - 1
        If ipNo = 1 Then
            startOfVC = undefDbl
            endOfVC = vc(nextip).ipChainage - vc(nextip).vcLen * 0.5
        ElseIf ipNo = NumIp Then
            startOfVC = vc(previous).ipChainage + vc(previous).vcLen * 0.5
            endOfVC = largeNum
        Else
            startOfVC = vc(previous).ipChainage + vc(previous).vcLen * 0.5
            endOfVC = vc(nextip).ipChainage - vc(nextip).vcLen * 0.5
        End If
        startOfVC = startOfVC + 0.003
        endOfVC = endOfVC - 0.003
        If endOfVC <= startOfVC Then
            Return False
        End If

        If inBetweenWithTolerance(ipchainage, startOfVC, endOfVC, 0.001) Then Return True

        Return False
    End Function

End Class

' Builds the profile data for plotting vertical curves over a chainage range, and spaces out
' crowded labels with cranked leaders. clsfrmxsectvcprofiles2 reads intersection points from its
' clsVCCopy and turns each into a vcdataIP with start, IP and end points, their levels and range
' flags. It also marks curves that meet end to start as common and builds tangent records between
' curves; addtocommonlist groups the common records for returnCommonGroup. Several classes save
' fields to pipe-separated strings and read them back in the same field order. clsGeneralCranky0
' items are gathered in a clsGeneralCrankyCluster, whose firstadjust shifts their plotx until
' neighbours clear each other, and draw then emits their boxes and leaders.
Option Compare Text

''' <summary>
''' Pairs a world value with its plotted value; both start at -999 until assigned.
''' </summary>
Public Class clsPlottedPoint
    Public world As Double = -999
    Private _plotted As Double = -999

    Public Property plotted As Double
        Get
            Return _plotted
        End Get
        Set(ByVal value As Double)
            _plotted = value
        End Set
    End Property
End Class
''' <summary>
''' Holds form option values as text so they can be written to and read from one string record.
''' </summary>
Public Class clsfrmxsectUpdating
    Public chkUpdateLayout As String
    Public chkupdatefiles As String
    Public chkVerticalUpdate As String
    Public chkPlotformclosing As String
    Public chkFromThisForm As String
    Public cboWhen As String
    Public isglobal As String
    Public roadname As String

    ''' <summary>
    ''' Writes the tag and then six fields, each followed by a pipe, so the record ends with a
    ''' trailing pipe; isglobal and roadname are not written. With cboWhen "A" and every flag "1",
    ''' the result is "XSECTUP|A|1|1|1|1|1|".
    ''' </summary>
    Public Function makeString() As String
        Dim line As String = "XSECTUP" & "|"
        line = line & cboWhen & "|"
        line = line & chkupdatefiles & "|"
        line = line & chkUpdateLayout & "|"
        line = line & chkVerticalUpdate & "|"
        line = line & chkPlotformclosing & "|"
        line = line & chkFromThisForm & "|"
        Return line
    End Function

    ''' <summary>
    ''' Reads indexes 1 to 6 in makeString order, skipping the tag at index 0. With a short record
    ''' the index error is caught, so the fields read before it keep their new values and the rest
    ''' keep their old ones.
    ''' </summary>
    Public Sub breakstring(ByVal data As String)
        Dim values As String() = Split(data, "|")
        Try
            cboWhen = values(1)
            chkupdatefiles = values(2)
            chkUpdateLayout = values(3)
            chkVerticalUpdate = values(4)
            chkPlotformclosing = values(5)
            chkFromThisForm = values(6)
        Catch ex As Exception
        End Try
    End Sub
    Public Sub saveFile()
    End Sub

    Public Sub readfile()

    End Sub

End Class

''' <summary>
''' Only holds styles, plot lists and settings for one vertical-curve detail; it has no behaviour of
''' its own.
''' </summary>
Public Class clsfrmxsectVCDetails
    Public vcstyleIP As clsPlotDrawAllItems
    Public vcstyleLow As clsPlotDrawAllItems
    Public vcstyleHigh As clsPlotDrawAllItems
    Public startvcStyle As clsPlotDrawAllItems
    Public endvcStyle As clsPlotDrawAllItems
    Public commonVCStyles As clsPlotDrawAllItems
    Public detailsvcStyle As clsPlotDrawAllItems
    Public t As vcdataIP
    Public startVCplot As List(Of clsMyObjectCollection)
    Public endVCPlot As List(Of clsMyObjectCollection)
    Public vcDetailsPlot As List(Of clsMyObjectCollection)
    Public thisPlot As List(Of clsMyObjectCollection)
    Public commonVCEnd As List(Of clsMyObjectCollection)
    Public vcprofilekey As clsSplitVCProfilePlot
    Public vcplotting As clsfrmxsectvcprofiles2
    Public moresettings As RoadsDrainsCommunicator.clsPlotSettings99
    Public lineID As Integer
End Class

Public Class clsfrmxsectDetailsFlipped
    ' data uniquley identify the line that is being flipped
    Public roadID As Integer
    Public profileID As Integer
    Public vcIPNo As Integer
    Public flipFlag As Integer
    ' actual data could only be used to control the flip if the plot were done. but not saved (plot used again only just plotted)
    Public startToHorizontal As Double
    Public startHorToTop As Double
    Public endToHorizontal As Double
    Public endHorToTop As Double
    Public IPToHorizontal As Double

    ''' <summary>
    ''' The identity string starts with the tag "LS2" at index 0, which is why breakString starts
    ''' reading at index 1.
    ''' </summary>
    Public Function makestring() As String
        Dim data As New System.Text.StringBuilder
        appendItem(data, "LS2")
        appendItem(data, roadID)
        appendItem(data, profileID)
        appendItem(data, vcIPNo)
        Return data.ToString
    End Function
    ''' <summary>
    ''' Needs at least four pipe-separated fields, or the indexing throws. Val gives 0 for text with
    ''' no leading number.
    ''' </summary>
    Public Sub breakString(ByVal data As String)
        Dim varr() As String = Split(data, "|")
        roadID = Val(varr(1))
        profileID = Val(varr(2))
        vcIPNo = Val(varr(3))
    End Sub
    ''' <summary>
    ''' Has no tag, so breakDataString reads from index 0. The "G17" format writes each double with
    ''' enough digits to read back the same value.
    ''' </summary>
    Public Function dataToString()
        Dim data As New System.Text.StringBuilder
        appendItem(data, flipFlag)
        appendItem(data, startToHorizontal.ToString("G17"))
        appendItem(data, startHorToTop.ToString("G17"))
        appendItem(data, endToHorizontal.ToString("G17"))
        appendItem(data, endHorToTop.ToString("G17"))
        appendItem(data, IPToHorizontal.ToString("G17"))
        Return data.ToString
    End Function
    ''' <summary>
    ''' Reads the flag and then the five distances in the same order that dataToString writes them.
    ''' </summary>
    Public Sub breakDataString(ByVal data As String)
        Dim darr() As String = Split(data, "|")
        flipFlag = Val(darr(0))
        startToHorizontal = myUVal(darr(1))
        startHorToTop = myUVal(darr(2))
        endToHorizontal = myUVal(darr(3))
        endHorToTop = myUVal(darr(4))
        IPToHorizontal = myUVal(darr(5))
    End Sub
    ''' <summary>
    ''' Any nonzero flag becomes 0 and only 0 becomes 1, so a flag of 2 flips to 0.
    ''' </summary>
    Public Sub flipflip()
        If flipFlag = 0 Then
            flipFlag = 1
        Else
            flipFlag = 0
        End If
    End Sub
End Class

''' <summary>
''' One point on a profile. createVCListForRange sets startOrEnd to "S", "E" or "I" and fills in the
''' level and the range and common flags.
''' </summary>
Public Class clsfrmxsectVCProfiles0
    Public chainage As Double
    Public startOrEnd As String
    Public isInRange As Boolean
    Public isCommon As Boolean
    Public vcLevel As Double
End Class

Public Class clsfrmxsectvcprofiles1
    Public startPoint As clsfrmxsectVCProfiles0
    Public endpoint As clsfrmxsectVCProfiles0

    ''' <summary>
    ''' Creating both points here means neither end is Nothing after construction.
    ''' </summary>
    Public Sub New()
        startPoint = New clsfrmxsectVCProfiles0
        endpoint = New clsfrmxsectVCProfiles0
    End Sub

End Class

''' <summary>
''' Per-IP record. hix, hiy and hiType are filled only for IPs that have a curve, and startChDetails
''' and endChDetails hold the curve ends clamped to the requested range.
''' </summary>
Public Class vcdataIP
    Public IPNo As Integer
    Public chainage As Double
    Public level As Double
    Public protect As Integer
    Public g1 As Double
    Public g2 As Double
    Public length As Double
    Public hasVC As Boolean
    Public hix As Double
    Public hiy As Double
    Public hiType As Integer
    Public startChDetails As Double
    Public endChDetails As Double
    Public detailslevel As Double
    Public startch As clsfrmxsectVCProfiles0
    Public endch As clsfrmxsectVCProfiles0
    Public ipChainage As clsfrmxsectVCProfiles0
    Public insertpos() As clsXYPoint

End Class
''' <summary>
''' A straight stretch from the end of one curve to the start of the next; IP is the IP at its far
''' end.
''' </summary>
Public Class vcTangents
    Public startTangent As Double
    Public endTangent As Double
    Public IP As vcdataIP
End Class
''' <summary>
''' vcdetails must be assigned before createVCListForRange. Each call rebuilds iplist and
''' vctangents, and addtocommonlist reads the flags that call leaves behind.
''' </summary>
Public Class clsfrmxsectvcprofiles2

    Public vcdetails As clsVCCopy
    Private startch As Double
    Private endCh As Double
    Public iplist As List(Of vcdataIP)
    Public vctangents As List(Of vcTangents)
    Public commonGroup As New List(Of clsCommonGroup)

    Public Sub createVCListForRange(ByVal _startch As Double, ByVal _endch As Double)
        startch = _startch
        endCh = _endch
        iplist = New List(Of vcdataIP)
        vctangents = New List(Of vcTangents)
        ' Only IPs 2 to getNumIps-1 can become curve records. The tangent loop below treats
        ' getNumIps as the end of the alignment.
        For i As Integer = 2 To vcdetails.getNumIps - 1
            Dim trecord As New vcdataIP
            trecord.IPNo = i
            With trecord
                vcdetails.getIP(.IPNo, .chainage, .level, .length, .protect, .g1, .g2)
                ' A length under 0.01 means a plain bend. Start, end and IP then refer to one
                ' shared object, so the range flags set below all land on it. Bends are added
                ' without any range check.
                If .length < 0.01 Then
                    ' has no VC just a bend
                    .hasVC = False
                    .startch = Nothing
                    .endch = Nothing
                    .ipChainage = New clsfrmxsectVCProfiles0
                    .ipChainage.startOrEnd = "I"
                    .ipChainage.chainage = .chainage
                    vcdetails.getLevel(.ipChainage.chainage, .ipChainage.vcLevel)
                    .startch = .ipChainage
                    .endch = .ipChainage
                    iplist.Add(trecord)
                Else
                    .hasVC = True
                    .startch = New clsfrmxsectVCProfiles0
                    .startch.startOrEnd = "S"
                    ' Curve ends lie half the length either side of the IP: an IP at 500 with
                    ' length 100 gives a start at 450 and an end at 550.
                    .startch.chainage = .chainage - .length * 0.5
                    .endch = New clsfrmxsectVCProfiles0
                    .endch.startOrEnd = "E"
                    .endch.chainage = .chainage + .length * 0.5
                    ' A curve that ends before the range is skipped. One that starts after the
                    ' range stops the scan, so later IPs are taken to lie further along.
                    If .endch.chainage < startch + 0.0001 Then
                        Continue For
                    End If
                    If .startch.chainage > endCh - 0.0001 Then
                        Exit For
                    End If
                    vcdetails.GetHiLow(i, .hix, .hiy, .hiType)
                    vcdetails.getLevel(.startch.chainage, .startch.vcLevel)
                    vcdetails.getLevel(.endch.chainage, .endch.vcLevel)

                    .ipChainage = New clsfrmxsectVCProfiles0
                    .ipChainage.startOrEnd = "I"
                    .ipChainage.chainage = .chainage
                    vcdetails.getLevel(.ipChainage.chainage, .ipChainage.vcLevel)
                    iplist.Add(trecord)
                End If
                ' An end outside the range is clamped to the range edge for its details chainage.
                ' With a range of 480 to 600 and a curve from 450 to 550, startChDetails is 480
                ' and endChDetails is 550.
                If inBetweenWithTolerance(.startch.chainage, startch, endCh, 0.001) Then
                    .startch.isInRange = True
                    .startChDetails = .startch.chainage
                Else
                    .startch.isInRange = False
                    .startChDetails = startch
                End If
                If inBetweenWithTolerance(.endch.chainage, startch, endCh, 0.001) Then
                    .endch.isInRange = True
                    .endChDetails = .endch.chainage
                Else
                    .endch.isInRange = False
                    .endChDetails = endCh
                End If
                If inBetweenWithTolerance(.ipChainage.chainage, startch, endCh, 0.001) Then
                    .ipChainage.isInRange = True
                Else
                    .ipChainage.isInRange = False
                End If
                ' With both ends in range only the two end levels are compared. Otherwise findmax
                ' samples from the in-range end, or from the range edges, so a curve from 450 to
                ' 550 in a range from 480 to 600 uses findmax(480, 550).
                If .startch.isInRange And .endch.isInRange Then
                    .detailslevel = Math.Max(.startch.vcLevel, .endch.vcLevel)
                ElseIf .startch.isInRange Then
                    .detailslevel = findmax(.startch.chainage, endCh)
                ElseIf .endch.isInRange Then
                    .detailslevel = findmax(startch, .endch.chainage)
                Else
                    .detailslevel = findmax(startch, endCh)
                End If
            End With
        Next
        ' Neighbouring records whose end and start chainages are within 0.01 of each other are
        ' flagged common at both touching ends. A pair is skipped if either record is a bend,
        ' because a bend's shared point would carry the flag to all three of its points.
        If iplist.Count > 0 Then
            For i = 1 To iplist.Count - 1
                If Math.Abs(iplist(i).startch.chainage - iplist(i - 1).endch.chainage) < 0.01 Then
                    If iplist(i).length < 0.01 Or iplist(i - 1).length < 0.01 Then
                        Continue For
                    End If
                    iplist(i).startch.isCommon = True
                    iplist(i - 1).endch.isCommon = True
                End If
            Next
        End If
        ' create tangent objects
        For i As Integer = 2 To vcdetails.getNumIps
            ' Each pass builds fresh records for IPs i-1 and i, so the tangent records do not
            ' share objects with iplist.
            Dim thisIP As New vcdataIP
            With thisIP
                vcdetails.getIP(i, .chainage, .level, .length, .protect, .g1, .g2)
                .IPNo = i
            End With
            Dim lastIP As New vcdataIP
            With lastIP
                vcdetails.getIP(i - 1, .chainage, .level, .length, .protect, .g1, .g2)
                .IPNo = i - 1
            End With
            Dim startOfRange As Double
            If i = 1 Then
                startOfRange = lastIP.chainage
            Else
                ' The tangent starts where the previous curve ends. Once that start is past the
                ' range, no later tangent can overlap, so the method returns.
                startOfRange = lastIP.chainage + lastIP.length * 0.5
            End If
            If startOfRange > endCh Then
                Exit Sub
            End If
            Dim endOfRange As Double
            ' The final IP has no curve end, so its tangent runs to the IP chainage itself. With
            ' IP 3 at 500 (length 100) and IP 4 at 800 (length 60, not last), the tangent runs
            ' from 550 to 770.
            If i = vcdetails.getNumIps Then
                endOfRange = thisIP.chainage
            Else
                endOfRange = thisIP.chainage - thisIP.length * 0.5
            End If
            If overLap(startch, endCh, startOfRange, endOfRange) Then
                Dim item As New vcTangents
                item.startTangent = startOfRange
                item.endTangent = endOfRange
                item.IP = thisIP
                ' One point holds only the IP chainage and serves as start, IP and end; its level
                ' and flags stay at their defaults.
                Dim tpt As New clsfrmxsectVCProfiles0
                tpt.chainage = thisIP.chainage
                item.IP.startch = tpt
                item.IP.ipChainage = tpt
                item.IP.endch = tpt
                vctangents.Add(item)
            End If
        Next

    End Sub

    ''' <summary>
    ''' A Double For loop steps by 1 from startch, so endch is sampled only when it lies a whole
    ''' number of steps away: findmax(480, 550.5) samples 480 to 550. If startch is greater than
    ''' endch, no level is read and -1.0E+30 is returned.
    ''' </summary>
    Public Function findmax(ByVal startch As Double, ByVal endch As Double) As Double
        Dim thisLevel As Double = -1.0E+30
        Dim level As Double
        For ch As Double = startch To endch
            vcdetails.getLevel(ch, level)
            thisLevel = Math.Max(thisLevel, level)
        Next
        Return thisLevel
    End Function
    ''' <summary>
    ''' Mirrors findmax, using the same whole-unit sampling; an empty span returns 1.0E+30.
    ''' </summary>
    Public Function findmin(ByVal startch As Double, ByVal endch As Double) As Double
        Dim thisLevel As Double = 1.0E+30
        Dim level As Double
        For ch As Double = startch To endch
            vcdetails.getLevel(ch, level)
            thisLevel = Math.Min(thisLevel, level)
        Next
        Return thisLevel
    End Function

    ''' <summary>
    ''' Gathers, in iplist order, the records with either end flagged common. With fewer than two,
    ''' commonGroup is left empty, because it has already been reset above.
    ''' </summary>
    Public Sub addtocommonlist()
        Dim thelist As New List(Of vcdataIP)
        commonGroup = New List(Of clsCommonGroup)
        For Each trec As vcdataIP In iplist
            If trec.startch.isCommon Then
                thelist.Add(trec)
            ElseIf trec.endch.isCommon Then
                thelist.Add(trec)
            End If
        Next
        If thelist.Count < 2 Then
            Exit Sub
        End If
        ' assuming we now have at least one common bit of the following sort of array
        ' 0-1
        '     ^0-2
        '        1-2
        Dim thegroup As New clsCommonGroup
        thegroup.grouplist.Add(thelist(0))
        commonGroup.Add(thegroup)
        For i = 1 To thelist.Count - 1
            ' A record joins the current group when its start is within 0.001 of the end of the
            ' group's last record; otherwise it starts a new group. Curves 400–450 and 450–520,
            ' followed by 900–950 and 950–990, give two groups.
            If Math.Abs(thelist(i).startch.chainage - thegroup.lastchainage) < 0.001 Then
                ' part of same group
                thegroup.grouplist.Add(thelist(i))
            Else
                ' must be a new group
                thegroup = New clsCommonGroup
                thegroup.grouplist.Add(thelist(i))
                commonGroup.Add(thegroup)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the first group containing a record with the same IPNo, or Nothing.
    ''' </summary>
    Public Function returnCommonGroup(ByVal ip As vcdataIP) As clsCommonGroup
        For Each gp As clsCommonGroup In commonGroup
            If gp.hasIP(ip) Then
                Return gp
            End If
        Next
        Return Nothing
    End Function

End Class

Public Class clsCommonGroup
    Public grouplist As New List(Of vcdataIP)

    ''' <summary>
    ''' Throws on an empty group; addtocommonlist adds a record to each group before this is called.
    ''' </summary>
    Public Function lastchainage() As Double
        Dim i As Integer = grouplist.Count - 1
        lastchainage = grouplist(i).endch.chainage
    End Function
    ''' <summary>
    ''' Matches on IPNo rather than on the object, so separately built records for the same IP count
    ''' as the same.
    ''' </summary>
    Public Function hasIP(ByVal ip As vcdataIP) As Boolean
        For Each tip As vcdataIP In grouplist
            If tip.IPNo = ip.IPNo Then
                Return True
            End If
        Next
        Return False
    End Function
End Class

''' <summary>
''' this item is for planning temporary objects
''' A single item can have polylines, lines, texts, hatches
''' it can have several of each
''' it also has xdata contain instructions for creating the final item
''' </summary>
Public Class clsGeneralCrankyPlotContainer
    Public plotting As New List(Of clsMyObjectCollection)
    Public isBandVertical As Boolean
    Public crankOverRide As Integer
    ''' <summary>
    ''' Flags each collection as deleted rather than removing it, so the list keeps its entries.
    ''' </summary>
    Public Sub delete()
        For Each ce As clsMyObjectCollection In plotting
            ce.isDeleted = True
        Next
    End Sub
End Class
''' <summary>
''' bacic form of cranky items for moving out of the way of each other
''' called clsgeneralcranky0 in deference to clsGeneralCranky being used already
''' </summary>
Public Class clsGeneralCranky0
    Implements IComparable
    ''' <summary>
    ''' leftW and rightW are the box widths on either side of plotx. itemX is the true position, and
    ''' plotx is the drawn position that firstadjust moves.
    ''' </summary>
    Public leftW As Double
    Public rightW As Double
    Public itemX As Double
    Public plotx As Double
    Public itemXData As String
    Public plotCollection As New List(Of clsGeneralCrankyPlotContainer)

    ''' <summary>
    ''' Items are ordered by itemX. Equal itemX gives 0.
    ''' </summary>
    Public Function CompareTo(ByVal obj As Object) As Integer _
       Implements System.IComparable.CompareTo
        ' A Nothing argument returns -1, so this instance sorts before Nothing.
        If obj Is Nothing Then
            Return -1
        End If

        ' An argument of any other type throws InvalidCastException here.
        Dim otherClsGeneralCranky0 As clsGeneralCranky0 = CType(obj, clsGeneralCranky0)


        If itemX < otherClsGeneralCranky0.itemX Then
            Return -1
        End If
        If itemX = otherClsGeneralCranky0.itemX Then Return 0

        Return 1
    End Function
    ''' <summary>
    ''' The extent is measured around plotx, not itemX: plotx 100 with leftW 20 and rightW 30 spans
    ''' 80 to 130.
    ''' </summary>
    Public Function leftMost() As Double
        Return plotx - leftW
    End Function
    Public Function rightMost() As Double
        Return plotx + rightW
    End Function
    ''' <summary>
    ''' Puts the two boxes and the leader into one collection that carries itemXData, and adds it to
    ''' the caller's list.
    ''' </summary>
    Public Sub draw(ByVal plotcollection As List(Of clsMyObjectCollection))
        Dim tc As New clsMyObjectCollection
        tc.setOutXData = itemXData
        Dim thelinework As New clsAutocadPolyLine
        leftbox(thelinework)
        tc.polylines.Add(thelinework)
        tc.updatePolyLines = True

        thelinework = New clsAutocadPolyLine
        rightbox(thelinework)
        tc.polylines.Add(thelinework)

        thelinework = New clsAutocadPolyLine
        crankedline(thelinework)
        tc.polylines.Add(thelinework)

        plotcollection.Add(tc)

    End Sub
    ''' <summary>
    ''' A vertical line at plotx from 0 to 75, a slant to itemX at height 95, then a vertical to
    ''' 150, so a box moved to plotx 120 still points to an item at 100.
    ''' </summary>
    Public Sub crankedline(ByVal apoly As clsAutocadPolyLine)
        apoly.addNextPoint(plotx, 0)
        apoly.addNextPoint(plotx, 75)
        apoly.addNextPoint(itemX, 95)
        apoly.addNextPoint(itemX, 150)
    End Sub
    ''' <summary>
    ''' Closed rectangle of height 50 to the left of plotx; rightbox is the matching rectangle of
    ''' height 40 to the right.
    ''' </summary>
    Public Sub leftbox(ByVal apoly As clsAutocadPolyLine)
        apoly.addNextPoint(plotx, 0)
        apoly.addNextPoint(plotx, 50)
        apoly.addNextPoint(plotx - leftW, 50)
        apoly.addNextPoint(plotx - leftW, 0)
        apoly.addNextPoint(plotx, 0)
    End Sub
    Public Sub rightbox(ByVal apoly As clsAutocadPolyLine)
        apoly.addNextPoint(plotx, 0)
        apoly.addNextPoint(plotx, 40)
        apoly.addNextPoint(plotx + rightW, 40)
        apoly.addNextPoint(plotx + rightW, 0)
        apoly.addNextPoint(plotx, 0)
    End Sub
End Class

''' <summary>
''' contains member which are so close tghat they ahve to be adjkusted accordingly
''' 
''' </summary>
Public Class clsGeneralCrankyCluster
    Public items As New List(Of clsGeneralCranky0)
    Private clearance As Double
    Public unMovedPoint As Integer
    ''' <summary>
    ''' leftmost and rightMost add adjustment on top of plotx, so they give the intended extent only
    ''' until applyadjustment has added it to each item.
    ''' </summary>
    Public adjustment As Double

    Public Sub New(ByVal tclearance As Double)
        clearance = tclearance
        adjustment = 0
    End Sub
    Public Sub applyadjustment()
        For Each tci As clsGeneralCranky0 In items
            tci.plotx += adjustment
        Next
    End Sub
    ''' <summary>
    ''' items(0) is taken as the left end and the last item as the right end; an empty cluster
    ''' throws.
    ''' </summary>
    Public Function leftmost() As Double
        Return items(0).leftMost + adjustment
    End Function
    Public Function rightMost() As Double
        Return items(items.Count - 1).rightMost + adjustment
    End Function
    Public Function width()
        Return rightMost() - leftmost()
    End Function

    ''' <summary>
    ''' version one does -1 move
    ''' 2 does + 1 move
    ''' 0 even split
    ''' </summary>
    ''' <param name="strategy"></param>
    ''' <remarks></remarks>
    Public Sub firstadjust(ByVal strategy As Integer, ByVal leftlimit As Double, rightlimit As Double)
        ' with two items the third is ingnored - what if it is important??????
        If items.Count <= 1 Then
            ' With zero or one item, each box goes back to its true position and the limits are
            ' not checked.
            For Each tc As clsGeneralCranky0 In items
                tc.plotx = tc.itemX
            Next
            Exit Sub
        End If
        ' The division is floating point and the Integer assignment rounds halves to even: 3 items
        ' give ileft 1, 4 give 2, 5 give 2 and 6 give 2.
        Dim iptr As Integer = (items.Count + 1) / 2
        Dim ileft As Integer = items.Count - iptr

        If items.Count = 2 Then
            ileft = 0
            iptr = 2
        End If

        ' get two lists - with first being reversed
        If items.Count = 2 Then
            ' clash is the overlap plus clearance. With item 0 at plotx 100 (rightW 30) and item 1
            ' at 140 (leftW 20), with a clearance of 5, clash is 15, and moving item 0 left by 15
            ' leaves exactly 5 between the boxes. If the boxes are already further apart, clash is
            ' negative and the moves bring them together.
            Dim clash As Double = items(0).rightMost - items(1).leftMost + clearance
            Select Case strategy
                Case -1
                    ' ste 1 move two possible ones
                    items(0).plotx -= clash
                    ' see if a jump is needed
                    If items(0).leftMost < leftlimit Then
                        ' jump adjustment is needed
                        Dim adj As Double = leftlimit - items(0).leftMost
                        ' Both items move by the same amount, which keeps their separation while
                        ' bringing the left box back inside leftlimit.
                        items(0).plotx += adj
                        items(1).plotx += adj
                    End If
                Case 0
                    ' The even split checks the left limit first, and tests the right limit only
                    ' when no left jump was made.
                    items(0).plotx -= clash / 2
                    items(1).plotx += clash / 2
                    ' see if a jump is needed
                    If items(0).leftMost < leftlimit Then
                        ' jump adjustment is needed
                        Dim adj As Double = leftlimit - items(0).leftMost
                        items(0).plotx += adj
                        items(1).plotx += adj
                    ElseIf items(1).rightMost > rightlimit Then
                        ' leftjump
                        Dim adj As Double = items(1).rightMost - rightlimit
                        items(0).plotx -= adj
                        items(1).plotx -= adj
                    End If
                ' Any strategy value other than -1 and 0 moves only the right item.
                Case Else
                    items(1).plotx += clash
                    ' see if a jump is needed
                    If items(1).rightMost > rightlimit Then
                        ' jump adjustment is needed
                        Dim adj As Double = items(1).rightMost - rightlimit
                        items(0).plotx -= adj
                        items(1).plotx -= adj
                    End If
            End Select
            Exit Sub
        End If
        ' With three or more items, the item at index ileft stays fixed. unMovedPoint records that
        ' index, and the limits are not used in this path.
        Dim leftside As New List(Of clsGeneralCranky0)
        Dim rightside As New List(Of clsGeneralCranky0)
        For i = 0 To ileft - 1

            leftside.Add(items(i))
        Next
        unMovedPoint = ileft
        For i = ileft To items.Count - 1
            rightside.Add(items(i))
        Next
        For i = 1 To rightside.Count - 1
            Dim t0 As clsGeneralCranky0 = rightside(i - 1)
            Dim t1 As clsGeneralCranky0 = rightside(i)
            If t1.leftMost < t0.rightMost + clearance Then
                'move this one
                t1.plotx = t0.rightMost + clearance + t1.leftW
            End If
        Next
        leftside.Reverse()
        ' The fixed item is put first in the reversed left list, so the nearest left item is
        ' pushed away from it and each further item from the one before.
        leftside.Insert(0, rightside(0))
        For i = 1 To leftside.Count - 1
            Dim t0 As clsGeneralCranky0 = leftside(i - 1)
            Dim t1 As clsGeneralCranky0 = leftside(i)
            If t1.rightMost > t0.leftMost - clearance Then
                'move this one
                t1.plotx = t0.leftMost - clearance - t1.rightW
            End If

        Next
    End Sub

    ''' <summary>
    ''' Each item adds its own collection, in list order.
    ''' </summary>
    Public Sub draw(ByVal plotcollection As List(Of clsMyObjectCollection))
        For Each ti As clsGeneralCranky0 In items
            ti.draw(plotcollection)
        Next
    End Sub
End Class

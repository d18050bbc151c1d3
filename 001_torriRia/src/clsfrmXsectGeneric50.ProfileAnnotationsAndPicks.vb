' Draws vertical-curve annotations, chainage-point labels, tangent-grade labels and user-picked
' layout points onto a profile drawing, and collects each generated label in the shared
' labelsPlotting list. plotProfileAnnotations is the main entry point. With data source 101 it
' only replots picked points through plotPickedPoints. Otherwise it builds one clsProfilePlotEdit
' per visible vertical curve, labels the matching chainage points, chains curves that share a
' tangent point, and labels each approach and departure grade. Plotting is limited to the chainage
' window between localSettings.xleftDrawLines and xrightdrawlines, and labels carry keys built
' from drawing ID, road, profile and page; plotLayoutItems replots picks and pushes labelsPlotting
' to the drawing.
Option Compare Text

Imports torriRia.RoadsDrainsCommunicator
Imports torriRia.clsXDATAProfilePlot

Partial Public Class clsfrmXsectGeneric50
    Implements IMultiPlotting, IXsectCollect




    ''' <summary>
    ''' A curveToPlot of 0 plots everything. A non-zero value replots only the vertical curve with
    ''' that IP number, plus any curves chained to it through a common tangent point, and skips
    ''' chainage-point and grade labels. passthrclass, when given, supplies an insert offset and the
    ''' curve being edited, and its isReset flag forces a fresh layout.
    ''' </summary>
    Private Sub plotProfileAnnotations(ByVal curveToPlot As Integer, ByVal passthrclass As clsProfileEditingUS)

        Dim cod As String
        Dim labelKey As String

        Dim chainageListToUse As clsChainageKeyList1
        Dim alist As List(Of clsCHMSection2) ' represents both vertical and tangent points

        Dim myvc As clsProfileRoadDataVC
        Dim x As Double, y As Double
        Dim alignmentIndex As Integer
        Dim plotItemStyle As clsPlotDrawAllItems
        Dim cps As clsChainageInformationClass
        Dim plottstart3 As Double

        Dim moresettings As clsPlotSettings99


        ' ==============================================================
        'store plotted labels for use with the userPick
        ' ==============================================================
        Dim thealllabels As List(Of clsMyObjectCollection)

        ' Without road data for roadName there is no vertical alignment to read levels from, so
        ' the routine returns before touching labelsPlotting.
        myvc = bucketfindRoadData(roadName)
        If myvc Is Nothing Then Exit Sub

        ' With data source 100, an empty plotitems list means no annotation was requested.
        If newData.baseSettings.optDataSource = 100 Then
            If newData.dProfileAnnotations.plotitems.Count = 0 Then Exit Sub
        End If

        ' A blank annotation chainage-list name falls back to the global chainage list; either way
        ' the list is looked up for localSettings.roadName.
        If Trim(newData.dProfileAnnotations.cbochainagelist) = "" Then
            chainageListToUse = zdat.findChainageListProfile(localSettings.roadName, globalSettings.cboChainageList)
        Else
            chainageListToUse = zdat.findChainageListProfile(localSettings.roadName, newData.dProfileAnnotations.cbochainagelist)
        End If

        ' plottedAlready is cleared on every point, so within this call a point is labelled by the
        ' first plot entry that claims it and is ignored by later entries.
        alist = chainageListToUse.returnChainages(True)

        '' set plotted flag
        For Each item In alist
            item.plottedAlready = False
        Next

        '' the local roadname has been set
        alignmentIndex = myalign.findAlignment(localSettings.roadName)

        '' set the messages passed to the plot
        ''
        moresettings = New clsPlotSettings99

        moresettings.ignoreDelete = False ' this is automticallly set in the plot
        ' The layout scales are reciprocals of the drawing scales, e.g. a scalex of 500 gives a
        ' layoutXScale of 0.002.
        moresettings.layoutXScale = 1 / globalSettings.scalex
        moresettings.layoutYScale = 1 / globalSettings.scaley
        moresettings.layoutBandBottom = bottomLineY
        moresettings.layoutBandTop = topLineY

        ' Midpoint of the band, e.g. bottomLineY 20 and topLineY 80 give 50.
        moresettings.layoutBandMid = (bottomLineY + topLineY) * 0.5

        If Not passthrclass Is Nothing Then
            If passthrclass.isReset Then moresettings.resetLayoutCommand = True
        End If

        ' labelsPlotting is created on first use and only appended to afterwards, so labels from
        ' earlier calls stay in it.
        If labelsPlotting Is Nothing Then
            labelsPlotting = New List(Of clsMyObjectCollection)
        End If

        ' plottstart3 is the rotation angle handed to plot; point labels keep it at 0 and grade
        ' labels overwrite it with the tangent angle.
        plottstart3 = 0

        ' PXdplotdata is reused for every chainage-point label, with each identifying field
        ' overwritten before makeLabelKeystring is called.
        Dim PXdplotdata As New clsXDATAProfilePlot ' this is set to one so it can be updated
        Dim ipX As Double, ipY As Double, ipSuperN As Double

        Dim jj As Integer

        Dim plotitem1 As clsProfilePlotEdit
        Dim tempList As List(Of clsProfilePlotEdit)

        Dim startPchainage As Double
        Dim Startvcolgrade As Double
        Dim myTangentPointList As List(Of clsVCTangentPlot)
        Dim mytp As clsVCTangentPlot
        Dim pFmark As Double
        Dim pF1 As Double, pF2 As Double, vcLengthX As Integer
        Dim pD1 As Double
        Dim pfy1 As Double

        Dim MMatStartChainage As Double
        Dim MMatEndChainage As Double
        Dim TotalInMM As Double
        Dim apstart1 As Double
        Dim apend2 As Double
        Dim depPStart1 As Double
        Dim counter As Integer
        Dim newGroupNumber As Integer
        Dim groupnoToDelete As Integer
        Dim counterOfListLength As Integer


        ' Data source 101 replots the user's picked layout points instead of curve and grade
        ' annotations, but only during a full plot (curveToPlot 0) and only when picks exist; a
        ' selectedPoint of 0 means every pick.
        If newData.baseSettings.optDataSource = 101 Then

            ' ===============================================
            ' this is used to replot the users picks from the layout onto the profile drawing
            If curveToPlot = 0 Then
                If newData.dProfileAnnotations.pointlist.Pdata.Count > 0 Then
                    plotPickedPoints(moresettings, passthrclass, 0)
                End If
            End If
            ' ==============================================================

        Else
            Dim BVCTSETD1 As clsPlotDrawAllItems
            Dim EVCTSETD2 As clsPlotDrawAllItems
            Dim D99TSETD4 As clsPlotDrawAllItems
            Dim commonTPST As clsPlotDrawAllItems
            Dim plusGST As clsPlotDrawAllItems
            Dim negativeGST As clsPlotDrawAllItems
            Dim addvc As Boolean
            Dim addplusG As Boolean


            ' ==============================================================
            '' start the computation for plotting the tangents on each curve plotted
            ' ==============================================================
            ''
            D99TSETD4 = zdat.localPlotItems.getstyle(newData.dProfileAnnotations.cboVCDetailsStyle)
            ' Default styles come from the annotation combo settings; D99TSETD4 starts from
            ' cboVCDetailsStyle, but a D99 entry in plotitems replaces it.
            commonTPST = zdat.localPlotItems.getstyle(newData.dProfileAnnotations.cboCommonTPStyle)
            plusGST = zdat.localPlotItems.getstyle(newData.dProfileAnnotations.cboPlusGradeStyle)
            negativeGST = zdat.localPlotItems.getstyle(newData.dProfileAnnotations.cboMinusGradeStyle)


            addvc = False
            addplusG = False

            ' Each BVC, EVC or D99 entry sets its style and turns on curve plotting; if the same
            ' item appears more than once, the last entry's style wins.
            For Each it In newData.dProfileAnnotations.plotitems
                If it.plotItem = "BVC" Then
                    BVCTSETD1 = zdat.localPlotItems.getstyle(it.styleName)
                    addvc = True
                ElseIf it.plotItem = "EVC" Then
                    EVCTSETD2 = zdat.localPlotItems.getstyle(it.styleName)
                    addvc = True
                ElseIf it.plotItem = "D99" Then
                    D99TSETD4 = zdat.localPlotItems.getstyle(it.styleName)
                    addvc = True
                End If
            Next


            ' Curve plotting needs all three styles, so a missing BVC or EVC entry, or a style
            ' name that does not resolve, switches it off even though another entry set addvc.
            If BVCTSETD1 Is Nothing Then addvc = False
            If EVCTSETD2 Is Nothing Then addvc = False
            If D99TSETD4 Is Nothing Then addvc = False
            ' Grade labels need only one of the two styles; a tangent whose grade sign has no
            ' style is skipped later.
            If Not plusGST Is Nothing Or Not negativeGST Is Nothing Then
                addplusG = True
            End If


            tempList = New List(Of clsProfilePlotEdit)

            If addvc = True Then


                '' remove the tangents outside the plotted length
                For jj = 2 To myvc.vc.getNumIps - 1
                    myvc.vc.getIP(jj, ipX, ipY, ipSuperN)
                    ' Only IPs with a length above 0.01 become curves. The curve runs half the
                    ' length either side of the IP, e.g. an IP at 500 with length 100 spans 450 to
                    ' 550, and it is kept if any part overlaps the drawn chainage window.
                    If ipSuperN > 0.01 Then
                        startPchainage = ipX - ipSuperN * 0.5
                        Startvcolgrade = ipX + ipSuperN * 0.5

                        If overLap(localSettings.xleftDrawLines.World, localSettings.xrightdrawlines.World, startPchainage, Startvcolgrade) Then

                            ' Curves are appended in increasing IP order, and the common-tangent
                            ' pairing below compares neighbouring entries on that order.
                            plotitem1 = New clsProfilePlotEdit
                            tempList.Add(plotitem1)
                            plotitem1.vc = myvc.vc
                            With plotitem1
                                setupvc(jj, myvc.vc, .labelsHolder, vcGrades.isIP)
                                .scalex1 = globalSettings.scalex
                                .scaley2 = globalSettings.scaley
                                .txtdmindistToDetailsHor = newData.dProfileAnnotations.txtdmindistToDetailsHor
                                .txtdDetailsYAdjustment = newData.dProfileAnnotations.txtdDetailsYAdjustment
                                .datum3 = localSettings.datumlevelWorld
                                .topLinePosition = localSettings.positionOfTopLine
                                ' Without passthrclass the curve is measured from a zero origin;
                                ' otherwise it is offset to the edited symbol's insert position.
                                If passthrclass Is Nothing Then
                                    .originx4 = 0
                                    .originy5 = 0
                                Else
                                    .originx4 = passthrclass.insertSymbolPos.x
                                    .originy5 = passthrclass.insertSymbolPos.y
                                End If
                                .roadName = myvc.roadname
                                ' plotkeyEntireCurve identifies the whole curve by drawing ID,
                                ' road, profile, page and IP number; its curveNumber is what
                                ' single-curve replots and edit matching compare against below.
                                With .plotkeyEntireCurve
                                    .groupORlineID = newData.baseSettings.txtIDrawingID
                                    .groupID2 = .groupORlineID
                                    .labelID1 = "PN-1"
                                    .source = "SETBYPLOT"
                                    .curveNumber = jj
                                    .plotStyle = "SETBYPLOT"
                                    .plotStyleID = 0
                                    .roadID = localSettings.roadPlotID
                                    .profileNumber = localSettings.profileNumber
                                    .pageNumber = localSettings.pageNum
                                    .chainage = 0
                                    .curveType = plottingCurveType.vertical
                                End With
                                .startProfileChainage6 = localSettings.xleftDrawLines.World
                                .endProfileChainage7 = localSettings.xrightdrawlines.World

                                .vcLength = ipSuperN
                                .ipChainage = ipX
                                .curveStartChainage8 = startPchainage
                                ' Start and end levels are read from the vertical alignment at the
                                ' two tangent points, filling curveStartLevel and curveEndLevel.
                                myvc.vc.getLevel(startPchainage, .curveStartLevel)
                                .curveEndChainage = Startvcolgrade
                                myvc.vc.getLevel(Startvcolgrade, .curveEndLevel)

                                .beginVCStyle = BVCTSETD1
                                .endVCStyle = EVCTSETD2
                                .horizDetails = D99TSETD4

                                ' searchforlineids runs once the three styles are assigned, and
                                ' runs again further down if endVCStyle is swapped for the common
                                ' tangent style.
                                .searchforlineids()
                                .labelscache = labelscache ' this is used with PickedPoins as well
                                .moresettings = moresettings

                            End With
                        End If
                    End If
                Next
            End If

            ' Chainage-point labels are drawn only in a full plot, with one pass over the points
            ' per plot entry.
            If curveToPlot = 0 Then
                For Each plotEntry In newData.dProfileAnnotations.plotitems

                    plotItemStyle = zdat.localPlotItems.getstyle(plotEntry.styleName)
                    ' Entries whose style name does not resolve are skipped silently.
                    If plotItemStyle Is Nothing Then

                    Else

                        ' cod is the plotting code for the entry's item type; it decides below
                        ' whether the point is skipped, handled as an IP, or plotted as a layer
                        ' profile point.
                        cod = clsChainageKeyList1.plotstyleforcodePLOTTING(plotEntry.plotItem)

                        For Each pointItem In alist

                            If Not pointItem.plottedAlready Then
                                ' groupTypeContains also returns chainage information through cps,
                                ' and its curveNo identifies the IP for VIP points.
                                If pointItem.groupTypeContains(plotEntry.plotItem, cps) Then
                                    If inBetweenWithTolerance(pointItem.chainage, localSettings.xleftDrawLines.World, localSettings.xrightdrawlines.World, 0.001) Then
                                        ' The point is flagged before the Select Case, so a point
                                        ' skipped through continueLabel1 is also withheld from
                                        ' later plot entries. ipY now holds the design level at
                                        ' the point's chainage and becomes the label's y.
                                        pointItem.plottedAlready = True
                                        myvc.vc.getLevel(pointItem.chainage, ipY)
                                        Select Case cod
                                            ' VC-coded points get no label here; the jump lands on
                                            ' Next, so nothing is added to labelsPlotting for
                                            ' them.
                                            Case "VC"
                                                GoTo continueLabel1

                                            Case "PLOTLAYERSPROFILE"
                                                If plotEntry.plotItem = "VIP" Then
                                                    Dim ipG As Double, ipD As Double, ipslevel As Double

                                                    ' curveNo 0 and the final IP number are never
                                                    ' labelled as IPs, e.g. with 6 IPs only curve
                                                    ' numbers 1 to 5 reach the checks below.
                                                    If cps.curveNo = 0 Then
                                                        GoTo continueLabel1

                                                    Else
                                                        If cps.curveNo = myvc.vc.getNumIps Then GoTo continueLabel1

                                                        'My code below is edited so only breaks in grade should be plotted
                                                        If newData.dProfileAnnotations.chkIPOnlyAtGradeBreak = "1" Then
                                                            ' With the grade-break option set, an IP is skipped
                                                            ' when its third getIP value exceeds 0.1. That is
                                                            ' the slot the curve loop above reads as curve
                                                            ' length, so only plain grade breaks are labelled.
                                                            myvc.vc.getIP(cps.curveNo, ipG, ipD, ipslevel)
                                                            If ipslevel > 0.1 Then
                                                                GoTo continueLabel1
                                                            End If

                                                            ' IPs that IpIsOnAnotherCurve reports are skipped in
                                                            ' both branches. The rest are prepared by setupvc as
                                                            ' IP labels, and the point takes the curve number
                                                            ' and vertical curve type used in its label key.
                                                            If myvc.vc.IpIsOnAnotherCurve(cps.curveNo) Then
                                                                GoTo continueLabel1
                                                            Else
                                                                setupvc(cps.curveNo, myvc.vc, plotItemStyle, vcGrades.isIP)
                                                                pointItem.curveNo = cps.curveNo
                                                                pointItem.curveType = plottingCurveType.vertical
                                                            End If
                                                        Else
                                                            'no measure plotting required as the vc is not plotted  
                                                            ' remove any vertical curves that are on another curve
                                                            If myvc.vc.IpIsOnAnotherCurve(cps.curveNo) Then
                                                                GoTo continueLabel1
                                                            Else

                                                                setupvc(cps.curveNo, myvc.vc, plotItemStyle, vcGrades.isIP)

                                                                pointItem.curveNo = cps.curveNo
                                                                pointItem.curveType = plottingCurveType.vertical
                                                            End If
                                                        End If
                                                    End If


                                                Else


                                                    ' Non-VIP layer items get their variables from
                                                    ' setUpLayerProfile at the point's chainage and
                                                    ' level on this alignment.
                                                    setUpLayerProfile(plotItemStyle, alignmentIndex, pointItem.chainage, 0, ipY)
                                                End If

                                        End Select

                                        ' Chainage and level are converted to plot coordinates:
                                        ' chainage against profileChainageOffset and scalex, and
                                        ' level against the datum and top-line position with
                                        ' scaley.
                                        x = plotmm(pointItem.chainage, 0, profileChainageOffset, globalSettings.scalex)
                                        y = plotmm(ipY, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)


                                        ' A fresh list for each label collects what plot generates
                                        ' before it is appended to labelsPlotting.
                                        thealllabels = New List(Of clsMyObjectCollection)

                                        ' Every identifying field is overwritten for each point
                                        ' before makeLabelKeystring builds the label key from
                                        ' PXdplotdata.
                                        With PXdplotdata

                                            .groupORlineID = newData.baseSettings.txtIDrawingID
                                            .groupID2 = newData.baseSettings.txtIDrawingID
                                            .source = plotEntry.plotItem
                                            .curveNumber = pointItem.curveNo
                                            .plotStyle = plotEntry.styleName
                                            .plotStyleID = plotItemStyle.internalID
                                            .roadID = localSettings.roadPlotID
                                            .profileNumber = localSettings.profileNumber
                                            .pageNumber = localSettings.pageNum
                                            .chainage = pointItem.chainage
                                            .curveType = pointItem.curveType
                                        End With

                                        labelKey = PXdplotdata.makeLabelKeystring

                                        ' The label is drawn with angle plottstart3, which is
                                        ' still 0 here because grade labels are only drawn
                                        ' afterwards.
                                        plotItemStyle.plot("PN-1", thealllabels, False, PXdplotdata.groupID2, x, y, True, plottstart3, labelKey, 1, -1, Nothing, labelscache, False, moresettings, Nothing)
                                        labelsPlotting.AddRange(thealllabels)

                                    End If
                                End If
                            End If ' plottedAlready 
continueLabel1:
                        Next


                    End If
                Next

            End If


            ' Curve objects are numbered 1 upward in list order, so each has a distinct idNumber,
            ' and the common-start flag is cleared before chaining is worked out.
            If addvc = True Then

                ''Set common isStart flag on verical curves
                counter = 0

                For Each item In tempList
                    item.startIsCommon = False
                    counter = counter + 1
                    item.idNumber = counter
                Next

                'most curves should fit on the adjacent curve, we need a common tag to stop two separate bursts with start and end position
                If Not commonTPST Is Nothing Then
                    newGroupNumber = 0
                    For z1 = 1 To tempList.Count - 1
                        If tempList(z1).vcLength > 0.01 And tempList(z1 - 1).vcLength > 0.01 Then
                            If Math.Abs(tempList(z1).curveStartChainage8 - tempList(z1 - 1).curveEndChainage) < 0.01 Then
                                tempList(z1 - 1).endVCStyle = commonTPST
                                tempList(z1 - 1).searchforlineids()
                                tempList(z1).startIsCommon = True
                                tempList(z1 - 1).nextIsCommon = True
                                ' A chain shares one group number: a curve joining a numbered
                                ' group reuses that number, otherwise the counter moves on. For
                                ' example, touching curves A-B-C all get group 1, and a later
                                ' separate pair D-E gets group 2.
                                If tempList(z1 - 1).curveGroupNumber <> 0 Then
                                    newGroupNumber = tempList(z1 - 1).curveGroupNumber
                                Else
                                    newGroupNumber = newGroupNumber + 1
                                End If
                                tempList(z1).curveGroupNumber = newGroupNumber ' legacy - this tp belongs to the tp group on the left when selecting the toggle group
                                tempList(z1 - 1).curveGroupNumber = newGroupNumber


                            End If
                        End If
                    Next
                End If

                ' A single-curve replot keeps the first curve whose IP number matches. If that
                ' curve belongs to a group, it is replaced by every curve of the group, in list
                ' order.
                If curveToPlot <> 0 Then
                    Dim try2 As New List(Of clsProfilePlotEdit)
                    For a1 = 0 To tempList.Count - 1
                        If tempList(a1).plotkeyEntireCurve.curveNumber = curveToPlot Then
                            try2.Add(tempList(a1))
                            Exit For
                        End If
                    Next
                    ' Indexing try2(0) presumes the requested IP number is among the curves
                    ' collected above.
                    groupnoToDelete = try2(0).curveGroupNumber
                    If groupnoToDelete > 0 Then
                        try2.Clear()
                        For Each it In tempList
                            If it.curveGroupNumber = groupnoToDelete Then
                                try2.Add(it)
                            End If
                        Next
                    End If
                    tempList = try2
                End If

                counterOfListLength = tempList.Count - 1
                ' Every remaining curve receives the annotation settings and runs
                ' checkPlottedChainages before any of them is plotted.
                For jj = 0 To counterOfListLength
                    With tempList(jj)
                        .dProfileAnnotations = newData.dProfileAnnotations
                        .checkPlottedChainages()
                    End With
                Next

                ' Now plot each curve marking it as set.

                For jj = 0 To tempList.Count - 1
                    ' A curve flagged startIsCommon is never first in tempList, because the flag
                    ' is only set on the later member of a pair and a filtered group keeps list
                    ' order, so jj - 1 is valid. Its lastXValue is taken from the previous curve.
                    If tempList(jj).startIsCommon Then
                        tempList(jj).lastXValue = tempList(jj - 1).lastXValue
                    End If

                    ' When the next curve starts at this curve's end, the next curve is measured
                    ' first, so this curve's endVCVertical can be set from the next curve's
                    ' startPolyHighY.
                    If jj + 1 <= tempList.Count - 1 Then
                        If tempList(jj + 1).startIsCommon Then
                            ' these points based start RL on the incoming tangent level 

                            If moresettings.resetLayoutCommand Then
                                tempList(jj + 1).measurePlot(Nothing)
                            Else
                                If passthrclass Is Nothing Then
                                    tempList(jj + 1).measurePlot(passthrclass)
                                Else
                                    If tempList(jj + 1).plotkeyEntireCurve.curveNumber = passthrclass.editxd.curveNumber Then
                                        tempList(jj + 1).measurePlot(passthrclass)
                                    Else
                                        tempList(jj + 1).measurePlot(Nothing)
                                    End If

                                End If

                            End If

                            tempList(jj).endVCVertical = tempList(jj + 1).startPolyHighY
                        End If
                    End If
                    ' Only curves longer than 0.1 are drawn, and passthrclass is chosen by the
                    ' same rule as for measurePlot.
                    If tempList(jj).vcLength > 0.1 Then
                        If moresettings.resetLayoutCommand Then
                            tempList(jj).initialPlot(labelsPlotting, Nothing)
                        Else
                            If passthrclass Is Nothing Then
                                tempList(jj).initialPlot(labelsPlotting, passthrclass)
                            Else
                                If tempList(jj).plotkeyEntireCurve.curveNumber = passthrclass.editxd.curveNumber Then
                                    tempList(jj).initialPlot(labelsPlotting, passthrclass)
                                Else
                                    tempList(jj).initialPlot(labelsPlotting, Nothing)
                                End If
                            End If
                        End If
                    End If
                Next

                ' Edit data is saved once, after all curves in this call have been processed.
                zdat.storedEditStuff.saveData()

            End If


            ' Grade labels belong only to a full plot.
            If curveToPlot = 0 Then

                If addplusG Then

                    myTangentPointList = New List(Of clsVCTangentPlot)

                    ' One departure tangent is recorded per interior IP, and the first interior IP
                    ' also gets the approach tangent from IP 1. Going by how the values are used,
                    ' the multi-output getIP gives the IP chainage first, the curve length third,
                    ' and the approach and departure grades fifth and sixth.
                    For t99 As Integer = 2 To myvc.vc.getNumIps - 1
                        myvc.vc.getIP(t99, pFmark, pF1, pF2, vcLengthX, pD1, pfy1)


                        If t99 = 2 Then
                            ' The approach tangent starts at IP 1's chainage and ends at the first
                            ' curve's start, e.g. IP 2 at 200 with length 40 ends it at 180.
                            myvc.vc.getIP(t99 - 1, MMatStartChainage, MMatEndChainage, TotalInMM)

                            mytp = New clsVCTangentPlot()
                            mytp.startChain = MMatStartChainage
                            mytp.grade = pD1
                            mytp.location = vcGrades.approach
                            mytp.curveNumber = t99
                            mytp.endChain = pFmark - pF2 * 0.5
                            myTangentPointList.Add(mytp)

                        End If

                        ' The departure tangent runs from this curve's end to the next IP minus
                        ' half that IP's length. For example, IP 2 at 200 (length 40) and IP 3 at
                        ' 400 (length 60) give 220 to 370.
                        myvc.vc.getIP(t99 + 1, MMatStartChainage, MMatEndChainage, TotalInMM)
                        mytp = New clsVCTangentPlot()
                        mytp.startChain = pFmark + pF2 * 0.5
                        mytp.grade = pfy1
                        mytp.location = vcGrades.departure
                        mytp.curveNumber = t99
                        mytp.endChain = MMatStartChainage - TotalInMM * 0.5


                        myTangentPointList.Add(mytp)
                    Next

                    For Each it In myTangentPointList
                        ' The list was built in IP order, so once a tangent starts past the right
                        ' edge the remaining ones are not examined.
                        If it.startChain > localSettings.xrightdrawlines.World Then Exit For  '' beyond the end of the plot
                        ' Tangents of 0.01 or less, where one curve ends at the next curve's
                        ' start, get no label; the rest must overlap the window.
                        If Math.Abs(it.endChain - it.startChain) > 0.01 Then
                            If overLap(localSettings.xleftDrawLines.World, localSettings.xrightdrawlines.World, it.startChain, it.endChain) Then
                                Dim addD1 As clsPlotDrawAllItems
                                ' A grade of exactly zero uses the plus style; if the chosen style
                                ' is missing, the tangent gets no label.
                                If it.grade >= 0 Then addD1 = plusGST Else addD1 = negativeGST


                                If Not addD1 Is Nothing Then
                                    ' The tangent is clipped to the window and the label sits at
                                    ' the midpoint of the visible part. For example, a tangent
                                    ' from 220 to 370 with the window starting at 300 puts the
                                    ' label at 335.
                                    apstart1 = Math.Max(localSettings.xleftDrawLines.World, it.startChain)
                                    apend2 = Math.Min(localSettings.xrightdrawlines.World, it.endChain)
                                    apstart1 = (apstart1 + apend2) * 0.5

                                    myvc.vc.getLevel(apstart1, depPStart1)

                                    '' order them so they are printed at the required place on the paper not in the model
                                    x = plotmm(apstart1, 0, profileChainageOffset, globalSettings.scalex)
                                    y = plotmm(depPStart1, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)

                                    PXdplotdata = New clsXDATAProfilePlot
                                    With PXdplotdata
                                        .groupORlineID = newData.baseSettings.txtIDrawingID
                                        .groupID2 = newData.baseSettings.txtIDrawingID
                                        ' The source is AG for an approach tangent and DG for a
                                        ' departure tangent.
                                        If it.location = vcGrades.approach Then
                                            .source = "AG"
                                        Else
                                            .source = "DG"
                                        End If
                                        .curveNumber = it.curveNumber
                                        .curveType = plottingCurveType.vertical

                                        .plotStyle = addD1.comboName
                                        .plotStyleID = addD1.internalID
                                        .pageNumber = localSettings.pageNum
                                        .profileNumber = localSettings.profileNumber
                                        .roadID = localSettings.roadPlotID
                                    End With

                                    labelKey = PXdplotdata.makeLabelKeystring

                                    ' setupvc fills the style's variables for this curve and side,
                                    ' and setVCValues is then called on the style before plotting.
                                    setupvc(it.curveNumber, myvc.vc, addD1, it.location)


                                    addD1.setVCValues()
                                    thealllabels = New List(Of clsMyObjectCollection)
                                    ' pF1 and pF2 are the plotted offsets for one unit of chainage
                                    ' and a rise of it.grade, so the vertical exaggeration enters
                                    ' the angle. calcbearing gives the bearing of that offset, and
                                    ' subtracting it from π/2 gives the angle passed to plot.
                                    pF1 = plotmm(1, 0, 0, globalSettings.scalex)
                                    pF2 = plotmm(it.grade, 0, 0, globalSettings.scaley)
                                    plottstart3 = myUtility.calcbearing(0, 0, pF1, pF2)

                                    plottstart3 = 1.570796326794895 - plottstart3

                                    addD1.plot("PN-1", thealllabels, False, newData.baseSettings.txtIDrawingID, x, y, True, plottstart3, labelKey, 1, -1, Nothing, labelscache, False, moresettings, Nothing)

                                    labelsPlotting.AddRange(thealllabels)

                                End If
                            End If
                        End If

                    Next

                End If


            End If
        End If


    End Sub

    ''' <summary>
    ''' Draws user-picked layout points inside the chainage window, each with its own style, passing
    ''' chainage, elevation and three text values into the style as plot variables. A selectedPoint
    ''' of 0 or less draws every pick; a positive value draws only the pick with that ID. When
    ''' passthrclass requests it, stored edits for the edited item are rewritten with the new insert
    ''' position before the label is drawn.
    ''' </summary>
    Public Sub plotPickedPoints(ByVal moresettings As RoadsDrainsCommunicator.clsPlotSettings99, ByVal passthrclass As clsProfileEditingUS, ByVal selectedPoint As Integer)
        Dim plotPointItem As clsPlotDrawAllItems
        Dim x As Double, y As Double
        Dim originalx As Double, originaly As Double
        Dim XPdata13 As clsXDATAProfilePlot
        Dim cod As String
        Dim plotAngle As Double = 0
        Dim templist As List(Of clsMyObjectCollection)

        templist = New List(Of clsMyObjectCollection)

        ' When passthrclass is given, all picks are shifted by the edited symbol's insert
        ' position; otherwise they are drawn at their plain plot position.
        If passthrclass Is Nothing Then
            originalx = 0
            originaly = 0
        Else
            originalx = passthrclass.insertSymbolPos.x
            originaly = passthrclass.insertSymbolPos.y
        End If

        For Each pointsToPlot In newData.dProfileAnnotations.pointlist.Pdata
            ' remove all those no longer in the limits
            If selectedPoint > 0 Then
                If pointsToPlot.ID <> selectedPoint Then GoTo nextOneLabel
            End If

            ' Picks outside the window by more than 0.001 are left out, and picks whose style
            ' cannot be found are skipped.
            If inBetweenWithTolerance(pointsToPlot.chainage, localSettings.xleftDrawLines.World, localSettings.xrightdrawlines.World, 0.001) Then

                plotPointItem = zdat.localPlotItems.getstyle(pointsToPlot.style)

                If plotPointItem Is Nothing Then

                Else

                    x = originalx + plotmm(pointsToPlot.chainage, 0, profileChainageOffset, globalSettings.scalex)
                    y = originaly + plotmm(pointsToPlot.elevation, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)


                    ' The style's variables are cleared and refilled for each pick, and passinvar
                    ' is called once all five are set.
                    plotPointItem.clearData()
                    plotPointItem.addToPlotVarDouble("playChn1", pointsToPlot.chainage)
                    plotPointItem.addToPlotVarDouble("playElev2", pointsToPlot.elevation)
                    plotPointItem.addToPlotVarString("playText3", pointsToPlot.text1)
                    plotPointItem.addToPlotVarString("playText4", pointsToPlot.text2)
                    plotPointItem.addToPlotVarString("playText5", pointsToPlot.text3)

                    plotPointItem.passinvar()


                    XPdata13 = New clsXDATAProfilePlot
                    With XPdata13
                        .groupORlineID = newData.baseSettings.txtIDrawingID
                        .groupID2 = newData.baseSettings.txtIDrawingID
                        .source = "LA"
                        ' The key's curve number is the pick's ID and its type is userPick, which
                        ' is the same ID that selectedPoint and plotLayoutItems' itemNo select by.
                        .curveNumber = pointsToPlot.ID ' this needs to be the layout index No. in the layout points array
                        .curveType = plottingCurveType.userPick
                        .plotStyle = plotPointItem.comboName
                        .plotStyleID = plotPointItem.internalID
                        .pageNumber = localSettings.pageNum
                        .profileNumber = localSettings.profileNumber
                        .roadID = localSettings.roadPlotID
                    End With


                    ' update the data here in the layout data
                    ' get the current IDs and values


                    If Not passthrclass Is Nothing Then
                        ' Each stored edit for the style's line IDs is looked up with a key built
                        ' from the edited item's prefix, group and data key. Each non-blank entry
                        ' is parsed, its insert point is set to this pick's new x and y, and it is
                        ' written back; the edit store is saved once after the loop.
                        If passthrclass.updateEditedInsertLocation Then
                            Dim try5 As clsStoreDrawingEdits0
                            ' write the line back into the layout data file 
                            Dim try6 As List(Of Integer)
                            Dim tryDataBit12 As clsXDataBreakUp
                            Dim tIp2 As String

                            try5 = zdat.storedEditStuff.returnEditsForRoadProfile(passthrclass.editxd.roadID, passthrclass.editxd.profileNumber)
                            try6 = plotPointItem.returnIDS()

                            tryDataBit12 = New clsXDataBreakUp
                            tryDataBit12.prefix = passthrclass.editxd.labelID1
                            tryDataBit12.plotUniqueLineIDfromPlotData = passthrclass.editxd.groupID2
                            tryDataBit12.dataKey = passthrclass.editxd.xdataKey3

                            ' change all the items on this layer
                            For Each it In try6
                                tryDataBit12.lineIDInstyle = it
                                tIp2 = tryDataBit12.makeString
                                cod = try5.returnData(tIp2)
                                If Trim(cod) <> "" Then
                                    Dim editedBreakUp As New clsXDataBreakUp
                                    editedBreakUp.editing = New clsPlotItemEdited
                                    editedBreakUp.editing.breakstring(cod)
                                    editedBreakUp.editing.insert.x = x
                                    editedBreakUp.editing.insert.y = y

                                    '' the next line stores the data but is matched to what plotted data looks like, so it updates the x-sections plotted string
                                    try5.addData(tIp2, editedBreakUp.editing.makestring)

                                End If
                            Next
                            ' saved to file
                            try5.saveData()
                        End If

                    End If
                    cod = XPdata13.makeLabelKeystring

                    ' templist is reused across picks, so it is cleared before each plot and its
                    ' contents are then copied into labelsPlotting.
                    templist.Clear()

                    ' Picks are drawn unrotated, with plotAngle staying 0.
                    plotPointItem.plot("PN-1", templist, False, XPdata13.groupID2, x, y, True, plotAngle, cod, 1, -1, Nothing, labelscache, False, moresettings, Nothing)

                    Me.labelsPlotting.AddRange(templist)

                End If
            End If ' within the limits
nextOneLabel:
        Next


    End Sub


    ''' <summary>
    ''' Adds toadd unless an entry with the same idNumber is already present, so the list holds at
    ''' most one entry per idNumber; matching is by idNumber, not by reference.
    ''' </summary>
    Public Sub addToTempList(ByVal templist As List(Of clsProfilePlotEdit), ByVal toadd As clsProfilePlotEdit)
        ' add items to the second list  - no repeats

        For Each it In templist
            If it.idNumber = toadd.idNumber Then Exit Sub
        Next

        templist.Add(toadd)

    End Sub

    ''' <summary>
    ''' Returns, in original order, the points whose pipe-separated typeList includes textSetting,
    ''' ignoring case and any spaces around each segment; e.g. typeList "BVC| vip" matches "VIP". An
    ''' item is added at most once even if its type repeats. An empty textSetting matches a point
    ''' with an empty typeList or with an empty segment such as "A||B".
    ''' </summary>
    Public Function returnSubList(ByVal textSetting As String, ByVal alist As List(Of clsProfilePlotChainagePointData)) As List(Of clsProfilePlotChainagePointData)

        Dim newList As List(Of clsProfilePlotChainagePointData)
        Dim subList() As String
        textSetting = UCase(textSetting)

        newList = New List(Of clsProfilePlotChainagePointData)
        ' find if the item contains the required chainage type
        For Each item In alist
            subList = Split(item.typeList, "|")
            For Each ltype In subList

                If Trim(UCase(ltype)) = textSetting Then
                    newList.Add(item)
                    Exit For
                End If

            Next
        Next item

        Return newList
    End Function

    ''' <summary>
    ''' Labels each point of alist at its design level on roaddata's vertical alignment, using the
    ''' given style and plotTag and storing chainage and level as plot variables. Nothing is drawn
    ''' for an empty list, a blank style name, or a style that cannot be found.
    ''' </summary>
    Public Sub plotTheList(ByVal alist As List(Of clsProfilePlotChainagePointData), ByVal plotTag As String, ByVal style As String, ByVal moresettings As RoadsDrainsCommunicator.clsPlotSettings99, ByVal roaddata As clsProfileRoadDataVC)

        If alist.Count = 0 Then Exit Sub
        If Trim(style) = "" Then Exit Sub

        Dim BVCTSETD1 As clsPlotDrawAllItems

        BVCTSETD1 = zdat.localPlotItems.getstyle(style)
        If BVCTSETD1 Is Nothing Then Exit Sub
        Dim thisList As List(Of clsMyObjectCollection)
        Dim pChn As Double
        Dim px As Double, py As Double, datum As Double
        Dim cod As String
        Dim curveKey As New clsPlotLayers21ItemKey


        ' One key object serves all points and only its chainage changes per point; it uses entity
        ' handle "C" and the drawing ID as row ID.
        curveKey.chainage = 0
        curveKey.entityHandle = "C"
        curveKey.rowID = newData.baseSettings.txtIDrawingID
        curveKey.pageNumber = localSettings.pageNum
        curveKey.profileNumber = localSettings.profileNumber
        curveKey.roadPlotID = localSettings.roadPlotID
        curveKey.plotStyleID = BVCTSETD1.internalID

        For Each pointItem In alist

            pChn = pointItem.chainage
            ' datum here is the design level at the point's chainage, not the drawing datum.
            roaddata.vc.getLevel(pChn, datum)


            px = plotmm(pChn, 0, profileChainageOffset, globalSettings.scalex)
            py = plotmm(datum, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)


            BVCTSETD1.clearData()
            BVCTSETD1.addToPlotVarDouble("plotlayAlignCh-1", pChn)  ' label variable
            BVCTSETD1.addToPlotVarDouble("plotlayLevel-3", datum)
            curveKey.chainage = pointItem.chainage

            cod = curveKey.makestring

            thisList = New List(Of clsMyObjectCollection)

            ' Labels are drawn unrotated and appended to labelsPlotting.
            BVCTSETD1.plot(plotTag, thisList, False, newData.baseSettings.txtIDrawingID, px, py, True, 0, cod, 1, -1, Nothing, labelscache, False, moresettings, Nothing)

            labelsPlotting.AddRange(thisList)
        Next

    End Sub

    ''' <summary>
    ''' Replots the picks selected by itemNo (0 draws all) using settings prepared by
    ''' setUpForSinglePlot, then hands labelsPlotting to passthrclass.acadEnt and refreshes the
    ''' drawing. passthrclass is dereferenced, so it must not be Nothing here.
    ''' </summary>
    Public Sub plotLayoutItems(ByVal passthrclass As clsProfileEditingUS, itemNo As Integer)
        Dim moresettings As clsPlotSettings99

        setUpForSinglePlot(passthrclass, moresettings)

        plotPickedPoints(moresettings, passthrclass, itemNo)
        passthrclass.acadEnt.drawSetOutObjects(labelsPlotting)
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

    End Sub

End Class

' Draws the annotation set for one vertical curve on a profile sheet: an IP marker, a high or low
' point marker, start and end markers (or a shared "common" end), and a details block. Each mark
' follows the same steps: pick a style, work out its sheet position, build a clsSplitVCProfilePlot
' key, call setupvc, setVCValues and plot, then append the output to labelsPlotting. The start and
' end output lists also decide the vertical level for the details block, unless stored profile
' data already exists for one of them. The routine keeps state between calls in plotsettings:
' commonVCEnd holds the common end drawn by one call so that a later call can read it. With Option
' Compare Text, string comparisons in this file ignore case.
Option Compare Text

Partial Public Class clsfrmXsectGeneric50
    Implements IMultiPlotting

    Implements IXsectCollect


    ''' <summary>
    ''' Plots every VC annotation whose style is set and whose position falls inside the drawn
    ''' chainage window. isEdit takes marker positions from t.insertpos instead of computing them
    ''' from chainage and level. Slots in insertpos: 1 is start, 2 is end, 3 is common end, 4 is the
    ''' details anchor. isflip is not read here; the flip state comes from zdat.storedEditStuff.
    ''' </summary>
    Public Sub plotvcdetails(ByVal plotsettings As clsfrmxsectVCDetails, ByVal isEdit As Boolean, isflip As Boolean)


        ' Created on first use and only appended to afterwards, so labels from earlier calls stay
        ' in the list.
        If labelsPlotting Is Nothing Then labelsPlotting = New List(Of clsMyObjectCollection)


        ' commonVCEnd survives from an earlier call only when this curve's start is common. It
        ' then stands in for the start line when the details are positioned; in every other case
        ' it is cleared so an unrelated curve's end is never used.
        If plotsettings.t.startch.isCommon Then
        Else
            plotsettings.commonVCEnd = Nothing
        End If

        ' New list objects are assigned rather than cleared. commonVCEnd may still point at the
        ' previous call's endVCPlot list, and this keeps that list's contents intact.
        plotsettings.startVCplot = New List(Of clsMyObjectCollection)
        plotsettings.endVCPlot = New List(Of clsMyObjectCollection)
        plotsettings.vcDetailsPlot = New List(Of clsMyObjectCollection)
        ' The flag on moresettings goes with every style.plot call below, so each mark is drawn in
        ' the flipped layout when stored edits request it; it is reset at the end of the method.
        plotsettings.moresettings.detailsFlipped = False
        Dim xang, yang As Double
        Dim r As Double
        Dim r2 As Double
        Dim temp As String
        Dim detailsFlipped As Boolean = False
        ' The flip choice is stored per road, profile and VC IP number.
        If zdat.storedEditStuff.vcDetailsFlipped(plotsettings.moresettings.roadID, plotsettings.moresettings.profileID, plotsettings.moresettings.vcIPNo) Then
            plotsettings.moresettings.detailsFlipped = True
            detailsFlipped = True
        End If

        ' The IP marker is drawn only if an IP style is set. With the grade-break option on, it is
        ' skipped for any curve longer than 0.01. Example: a curve of length 0 still gets its IP
        ' marker, but one of length 60 does not.
        If Not plotsettings.vcstyleIP Is Nothing Then
            Dim dontplot As Boolean = False

            'are we only showing on gradebreaks
            If newData.dProfileAnnotations.chkIPOnlyAtGradeBreak = "1" Then
                If plotsettings.t.length > 0.01 Then
                    dontplot = True
                End If
            End If

            If dontplot = False Then
                plotsettings.thisPlot = New List(Of clsMyObjectCollection)
                ' Unlike the high/low point, which is tested against the draw extents with
                ' tolerance, the IP relies on the chainage object's own isInRange flag.
                If plotsettings.t.ipChainage.isInRange Then
                    'have to set style here rather than in plotstyle
                    xang = plotmm(plotsettings.t.ipChainage.chainage, 0, profileChainageOffset, globalSettings.scalex)
                    yang = plotmm(plotsettings.t.ipChainage.vcLevel, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)

                    'create a key for the plot
                    plotsettings.vcprofilekey = New clsSplitVCProfilePlot

                    With plotsettings.vcprofilekey
                        .lineID = plotsettings.lineID
                        .source = "I"
                        .VCIPNumber = plotsettings.t.IPNo
                        .plotStyle = plotsettings.vcstyleIP.comboName
                        .plotStyleID = plotsettings.vcstyleIP.internalID
                        .pageNumber = localSettings.pageNum
                        .profileNumber = localSettings.profileNumber
                        .roadNumber = localSettings.roadPlotID
                    End With

                    ' The key string is passed to plot as the identifier for the generated
                    ' objects.
                    temp = plotsettings.vcprofilekey.makestring

                    ' setupvc has to run before setVCValues, so the style holds this curve's
                    ' values before it plots.
                    setupvc(plotsettings.t, plotsettings.vcstyleIP)
                    plotsettings.vcstyleIP.setVCValues()
                    ' The positional arguments match for every mark. Only the P-code, the output
                    ' list, the style and the insertion point vary between calls.
                    plotsettings.vcstyleIP.plot("P-4", plotsettings.thisPlot, False, plotsettings.lineID, xang, yang, True, 0, temp, 1, -1, , labelscache,, plotsettings.moresettings)
                    labelsPlotting.AddRange(plotsettings.thisPlot)

                End If
            End If
        End If

        ' Every step below, including the details block, happens only for a curve that has a VC; a
        ' bare grade break gets only the IP marker.
        If plotsettings.t.hasVC = False Then
        Else

            ' hiType 1 selects the low-point style and hiType 2 the high-point style; any other
            ' value draws no turning-point marker.
            If plotsettings.t.hiType = 1 Then
                'the high point is a low
                If plotsettings.vcstyleLow Is Nothing = False Then
                    plotsettings.thisPlot = New List(Of clsMyObjectCollection)

                    ' hix must lie between the left and right draw limits, within 0.001, so a
                    ' turning point just outside the sheet window is not drawn.
                    If inBetweenWithTolerance(plotsettings.t.hix, localSettings.xleftDrawLines.world, localSettings.xrightdrawlines.world, 0.001) Then


                        xang = plotmm(plotsettings.t.hix, 0, profileChainageOffset, globalSettings.scalex)
                        yang = plotmm(plotsettings.t.hiy, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)

                        'create a key for the plot
                        plotsettings.vcprofilekey = New clsSplitVCProfilePlot

                        With plotsettings.vcprofilekey
                            .lineID = plotsettings.lineID
                            .source = "VL"
                            .VCIPNumber = plotsettings.t.IPNo
                            .plotStyle = plotsettings.vcstyleLow.comboName
                            .plotStyleID = plotsettings.vcstyleLow.internalID
                            .pageNumber = localSettings.pageNum
                            .profileNumber = localSettings.profileNumber
                            .roadNumber = localSettings.roadPlotID
                        End With

                        temp = plotsettings.vcprofilekey.makestring

                        setupvc(plotsettings.t, plotsettings.vcstyleLow)
                        plotsettings.vcstyleLow.setVCValues()
                        plotsettings.vcstyleLow.plot("P-7", plotsettings.thisPlot, False, plotsettings.lineID, xang, yang, True, 0, temp, 1, -1, , labelscache,, plotsettings.moresettings)
                        labelsPlotting.AddRange(plotsettings.thisPlot)
                    End If
                End If
            ElseIf plotsettings.t.hiType = 2 Then

                ' Mirrors the low-point branch with the high style, source VH and code P-6.
                If plotsettings.vcstyleHigh Is Nothing = False Then
                    plotsettings.thisPlot = New List(Of clsMyObjectCollection)
                    If inBetweenWithTolerance(plotsettings.t.hix, localSettings.xleftDrawLines.world, localSettings.xrightdrawlines.world, 0.001) Then

                        xang = plotmm(plotsettings.t.hix, 0, profileChainageOffset, globalSettings.scalex)
                        yang = plotmm(plotsettings.t.hiy, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)

                        'create a key for the plot
                        plotsettings.vcprofilekey = New clsSplitVCProfilePlot

                        With plotsettings.vcprofilekey
                            .lineID = plotsettings.lineID
                            .source = "VH"
                            .VCIPNumber = plotsettings.t.IPNo
                            .plotStyle = plotsettings.vcstyleHigh.comboName
                            .plotStyleID = plotsettings.vcstyleHigh.internalID
                            .pageNumber = localSettings.pageNum
                            .profileNumber = localSettings.profileNumber
                            .roadNumber = localSettings.roadPlotID
                        End With

                        temp = plotsettings.vcprofilekey.makestring

                        setupvc(plotsettings.t, plotsettings.vcstyleHigh)
                        plotsettings.vcstyleHigh.setVCValues()
                        plotsettings.vcstyleHigh.plot("P-6", plotsettings.thisPlot, False, plotsettings.lineID, xang, yang, True, 0, temp, 1, -1, , labelscache,, plotsettings.moresettings)
                        labelsPlotting.AddRange(plotsettings.thisPlot)
                    End If
                End If

            End If

            Dim yatstart, yatend As Double
            ' The start marker is drawn only when a style exists, the start is inside the window,
            ' and the start is not common. A common start was already drawn as the previous
            ' curve's common end.
            If Not plotsettings.startvcStyle Is Nothing Then
                If plotsettings.t.startch.isInRange Then
                    If plotsettings.t.startch.isCommon = False Then

                        ' In edit mode the stored insertion point replaces the computed position,
                        ' so a marker the user moved stays where it was placed.
                        If isEdit Then
                            xang = plotsettings.t.insertpos(1).x
                            yang = plotsettings.t.insertpos(1).y
                        Else
                            xang = plotmm(plotsettings.t.startch.chainage, 0, profileChainageOffset, globalSettings.scalex)
                            yang = plotmm(plotsettings.t.startch.vcLevel, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                        End If

                        'create a key for the plot
                        plotsettings.vcprofilekey = New clsSplitVCProfilePlot

                        With plotsettings.vcprofilekey
                            .lineID = plotsettings.lineID
                            .source = "S"
                            .VCIPNumber = plotsettings.t.IPNo
                            .plotStyle = plotsettings.startvcStyle.comboName
                            .plotStyleID = plotsettings.startvcStyle.internalID
                            .pageNumber = localSettings.pageNum
                            .profileNumber = localSettings.profileNumber
                            .roadNumber = localSettings.roadPlotID
                        End With

                        temp = plotsettings.vcprofilekey.makestring

                        setupvc(plotsettings.t, plotsettings.startvcStyle)
                        plotsettings.startvcStyle.setVCValues()
                        ' The start output goes to startVCplot rather than thisPlot, because it is
                        ' scanned again below to set the details level.
                        plotsettings.startvcStyle.plot("P-1", plotsettings.startVCplot, False, plotsettings.lineID, xang, yang, True, 0, temp, 1, -1, , labelscache,, plotsettings.moresettings)
                        labelsPlotting.AddRange(plotsettings.startVCplot)

                    End If
                End If
            End If

            ' The end has two branches. If it is not common it uses endvcStyle. If it is common,
            ' meaning shared with the next curve, it uses commonVCStyles and insertpos(3).
            If plotsettings.t.endch.isInRange Then

                If plotsettings.t.endch.isCommon = False Then
                    If Not plotsettings.endvcStyle Is Nothing Then
                        ' The end marker takes its edit-mode position from insertpos(2).
                        If isEdit Then
                            xang = plotsettings.t.insertpos(2).x
                            yang = plotsettings.t.insertpos(2).y
                        Else
                            xang = plotmm(plotsettings.t.endch.chainage, 0, profileChainageOffset, globalSettings.scalex)
                            yang = plotmm(plotsettings.t.endch.vcLevel, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                        End If

                        'create a key for the plot
                        plotsettings.vcprofilekey = New clsSplitVCProfilePlot

                        With plotsettings.vcprofilekey
                            .lineID = plotsettings.lineID
                            .source = "E"
                            .VCIPNumber = plotsettings.t.IPNo
                            .plotStyle = plotsettings.endvcStyle.comboName
                            .plotStyleID = plotsettings.endvcStyle.internalID
                            .pageNumber = localSettings.pageNum
                            .profileNumber = localSettings.profileNumber
                            .roadNumber = localSettings.roadPlotID
                        End With

                        temp = plotsettings.vcprofilekey.makestring


                        setupvc(plotsettings.t, plotsettings.endvcStyle)
                        plotsettings.endvcStyle.setVCValues()
                        plotsettings.endvcStyle.plot("P-2", plotsettings.endVCPlot, False, plotsettings.lineID, xang, yang, True, 0, temp, 1, -1, , labelscache,, plotsettings.moresettings)
                        labelsPlotting.AddRange(plotsettings.endVCPlot)
                    End If
                Else
                    'is common 

                    If Not plotsettings.commonVCStyles Is Nothing Then
                        ' The common end takes its edit-mode position from insertpos(3), kept
                        ' apart from the ordinary end.
                        If isEdit Then
                            xang = plotsettings.t.insertpos(3).x
                            yang = plotsettings.t.insertpos(3).y
                        Else
                            xang = plotmm(plotsettings.t.endch.chainage, 0, profileChainageOffset, globalSettings.scalex)
                            yang = plotmm(plotsettings.t.endch.vcLevel, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                        End If

                        'create a key for the plot
                        plotsettings.vcprofilekey = New clsSplitVCProfilePlot

                        With plotsettings.vcprofilekey
                            .lineID = plotsettings.lineID
                            ' The common end is keyed C and drawn with code P-5, but it shares
                            ' endVCPlot with the ordinary end, so the code below treats it as this
                            ' curve's end line.
                            .source = "C"
                            .VCIPNumber = plotsettings.t.IPNo
                            .plotStyle = plotsettings.commonVCStyles.comboName
                            .plotStyleID = plotsettings.commonVCStyles.internalID
                            .pageNumber = localSettings.pageNum
                            .profileNumber = localSettings.profileNumber
                            .roadNumber = localSettings.roadPlotID
                        End With

                        temp = plotsettings.vcprofilekey.makestring


                        setupvc(plotsettings.t, plotsettings.commonVCStyles)
                        plotsettings.commonVCStyles.setVCValues()
                        plotsettings.commonVCStyles.plot("P-5", plotsettings.endVCPlot, False, plotsettings.lineID, xang, yang, True, 0, temp, 1, -1, , labelscache,, plotsettings.moresettings)
                        labelsPlotting.AddRange(plotsettings.endVCPlot)
                        ' This list reference is kept for the next call. If that curve's start is
                        ' common, it has no start marker of its own and uses this list as its
                        ' start line.
                        plotsettings.commonVCEnd = plotsettings.endVCPlot
                    End If
                End If
            End If

            'if there is an x data copy all from there 

            'I nearly got rid of the code below a few times but profile point detials don't have x data at the moment.

            'new find the y value for the detailstext which will be draw after the styles have been made
            yatstart = -1e+30
            ' -1e+30 marks "no level found". Any value below -1e+29 is read as unset by the checks
            ' that follow.
            yatend = -1e+30
            ' checkline is the start-side line: startVCplot if anything was drawn there, otherwise
            ' the common end carried over from the previous curve, otherwise an empty list.
            Dim checkline As List(Of clsMyObjectCollection)
            checkline = New List(Of clsMyObjectCollection)
            'go through and find which one isn't null 
            If plotsettings.startVCplot.Count = 0 Then
                If plotsettings.commonVCEnd Is Nothing = False Then
                    checkline = plotsettings.commonVCEnd
                End If
            Else
                checkline = plotsettings.startVCplot
            End If

            Dim haveme As Boolean = False

            ' Stored profile data is searched in order: first under the end line's key, then the
            ' start-side line's key, then the details list's key. The first non-blank result sets
            ' haveme, and the automatic end-line and details repositioning below is then skipped.
            Dim xkey As String = returnXDataKey(plotsettings.endVCPlot)
            Dim xdata As String = zdat.storedEditStuff.findProfiledata(localSettings.roadPlotID, localSettings.profileNumber, xkey)
            If Trim(xdata) <> "" Then
                'found something
                haveme = True
            Else
                xkey = returnXDataKey(checkline)
                xdata = zdat.storedEditStuff.findProfiledata(localSettings.roadPlotID, localSettings.profileNumber, xkey)

                If Trim(xdata) <> "" Then
                    'found something
                    haveme = True
                Else
                    xkey = returnXDataKey(plotsettings.vcDetailsPlot)
                    xdata = zdat.storedEditStuff.findProfiledata(localSettings.roadPlotID, localSettings.profileNumber, xkey)
                    If Trim(xdata) <> "" Then
                        'found something
                        haveme = True
                    End If
                End If
            End If

            ' With no stored data, the start and end lines are extended so that both reach the
            ' same level, and the details block is then placed against that level.
            If haveme = False Then
                ' In flipped mode polylinefound is called with False, which searches for the
                ' minimum.
                If detailsFlipped = True Then

                    'find any polylines and get their minimum value 
                    polylinefound(checkline, yatstart, False)
                    polylinefound(plotsettings.endVCPlot, yatend, False)

                    ' In flipped mode a very large positive result from the minimum search is
                    ' turned back into the -1e+30 sentinel, so the later "not found" tests handle
                    ' both modes the same way.
                    If yatstart > 1e+29 Then yatstart = -1e+30
                    If yatend > 1e+29 Then yatend = -1e+30

                Else
                    ' Without flipping, polylinefound is called with True; each line contributes
                    ' its own level to yatstart or yatend.
                    polylinefound(checkline, yatstart, True)
                    polylinefound(plotsettings.endVCPlot, yatend, True)
                End If

                ' If neither line gave a level, the curve profile itself is searched across the
                ' whole draw window and the same value is used for both ends.
                If yatstart < -1e+29 And yatend < -1e+29 Then
                    'not found any

                    If detailsFlipped = True Then
                        ' Flipped details hang below the curve, so the lowest profile level is
                        ' used; otherwise the highest is used.
                        yatstart = plotsettings.vcplotting.findmin(localSettings.xleftDrawLines.world, localSettings.xrightdrawlines.world)
                        If yatstart > 1e+29 Then yatstart = -1e+30
                    Else
                        yatstart = plotsettings.vcplotting.findmax(localSettings.xleftDrawLines.world, localSettings.xrightdrawlines.world)
                    End If

                    ' The level is converted to sheet units before the clearance is added, so
                    ' txtdmindistToDetailsHor is a sheet distance. It is subtracted when flipped
                    ' and added otherwise.
                    yatstart = plotmm(yatstart, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                    'add diffeence
                    If detailsFlipped = True Then yatstart = yatstart - newData.dProfileAnnotations.txtdmindistToDetailsHor Else yatstart = yatstart + newData.dProfileAnnotations.txtdmindistToDetailsHor

                    ' Using the same value for both ends means neither line is extended in the
                    ' adjustment step below.
                    yatend = yatstart
                End If

                ' If only the start level is missing, the profile is searched from the left draw
                ' limit to the end chainage of the curve.
                If yatstart < -1e+29 Then
                    'not found any
                    If detailsFlipped = True Then
                        yatstart = plotsettings.vcplotting.findmin(localSettings.xleftDrawLines.world, plotsettings.t.endch.chainage)
                    Else
                        yatstart = plotsettings.vcplotting.findmax(localSettings.xleftDrawLines.world, plotsettings.t.endch.chainage)
                    End If
                    yatstart = plotmm(yatstart, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                    'add diffeence
                    If detailsFlipped = True Then yatstart = yatstart - newData.dProfileAnnotations.txtdmindistToDetailsHor Else yatstart = yatstart + newData.dProfileAnnotations.txtdmindistToDetailsHor
                End If

                ' If only the end level is missing, the profile is searched from the start
                ' chainage of the curve to the right draw limit.
                If yatend < -1e+29 Then
                    'not found any
                    If detailsFlipped = True Then
                        yatend = plotsettings.vcplotting.findmin(plotsettings.t.startch.chainage, localSettings.xrightdrawlines.world)
                    Else
                        yatend = plotsettings.vcplotting.findmax(plotsettings.t.startch.chainage, localSettings.xrightdrawlines.world)

                    End If
                    yatend = plotmm(yatend, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                    'add diffeence
                    If detailsFlipped = True Then yatend = yatend - newData.dProfileAnnotations.txtdmindistToDetailsHor Else yatend = yatend + newData.dProfileAnnotations.txtdmindistToDetailsHor
                End If

                ' Only the shorter line is extended, to meet the other. Example, not flipped:
                ' yatstart 120 and yatend 105 move the end line's polyline ends to 120. Flipped,
                ' the lower of the two values is the target instead.
                If detailsFlipped = True Then
                    If yatstart < yatend Then
                        adjustPolyLineEndPositions(plotsettings.endVCPlot, yatstart, 0, False)
                    Else
                        adjustPolyLineEndPositions(checkline, yatend, 0, False)
                    End If
                Else
                    If yatstart > yatend Then
                        adjustPolyLineEndPositions(plotsettings.endVCPlot, yatstart, 0, True)
                    Else
                        adjustPolyLineEndPositions(checkline, yatend, 0, True)
                    End If
                End If
            End If


            ' The details block spans from the details start chainage to the details end chainage,
            ' and is anchored at their midpoint and the IP level.
            If Not plotsettings.detailsvcStyle Is Nothing Then

                ' In edit mode the horizontal span comes from the start and end insertion points,
                ' so details follow markers the user moved.
                If isEdit Then
                    r = plotsettings.t.insertpos(1).x
                    r2 = plotsettings.t.insertpos(2).x
                Else
                    r = plotmm(plotsettings.t.startChDetails, 0, profileChainageOffset, globalSettings.scalex)
                    r2 = plotmm(plotsettings.t.endChDetails, 0, profileChainageOffset, globalSettings.scalex)
                End If

                ' Example: details chainages 100 and 180 give a midpoint of 140.
                Dim midpos As Double = (plotsettings.t.startChDetails + plotsettings.t.endChDetails) * 0.5

                ' In edit mode the anchor of the details block comes from insertpos(4).
                If isEdit Then
                    xang = plotsettings.t.insertpos(4).x
                    yang = plotsettings.t.insertpos(4).y
                Else
                    xang = plotmm(midpos, 0, profileChainageOffset, globalSettings.scalex)
                    yang = plotmm(plotsettings.t.ipChainage.vcLevel, localSettings.positionOfTopLine, localSettings.datumlevelWorld, globalSettings.scaley)
                End If

                Dim yadj As Double
                ' yadj is the vertical move from the anchor to the target level. Not flipped: the
                ' higher end level, less the adjustment. Example: yatstart 120, yatend 110, yang
                ' 80 and adjustment 2 give yadj = 120 - 80 - 2 = 38.
                If detailsFlipped = True Then
                    yadj = System.Math.Min(yatstart, yatend) - yang + newData.dProfileAnnotations.txtdDetailsYAdjustment
                Else
                    yadj = System.Math.Max(yatstart, yatend) - yang - newData.dProfileAnnotations.txtdDetailsYAdjustment
                End If

                'create a key for the plot
                plotsettings.vcprofilekey = New clsSplitVCProfilePlot

                With plotsettings.vcprofilekey
                    .lineID = plotsettings.lineID
                    .source = "D"
                    .VCIPNumber = plotsettings.t.IPNo
                    .plotStyle = plotsettings.detailsvcStyle.comboName
                    .plotStyleID = plotsettings.detailsvcStyle.internalID
                    .pageNumber = localSettings.pageNum
                    .profileNumber = localSettings.profileNumber
                    .roadNumber = localSettings.roadPlotID
                End With

                temp = plotsettings.vcprofilekey.makestring

                setupvc(plotsettings.t, plotsettings.detailsvcStyle)

                plotsettings.detailsvcStyle.setVCValues()

                ' The block is drawn at the IP-level anchor first; it is stretched and moved
                ' afterwards, and only when haveme is False.
                plotsettings.detailsvcStyle.plot("P-3", plotsettings.vcDetailsPlot, False, plotsettings.lineID, xang, yang, True, 0, temp, 1, -1, , labelscache,, plotsettings.moresettings)
                labelsPlotting.AddRange(plotsettings.vcDetailsPlot)


                If haveme = False Then
                    ' The details polyline ends are stretched to the span r to r2 before the block
                    ' is moved vertically.
                    adjustHorizontalEndsDetailsPolyLine(r, r2, plotsettings.vcDetailsPlot)
                    verticalTranslate(plotsettings.vcDetailsPlot, yadj)
                    ' When the start or end of the curve is outside the window, the configured
                    ' alternative symbol takes that side's end of the details line.
                    If plotsettings.t.startch.isInRange = False Then adjustLeftHandSymbol(newData.dProfileAnnotations.cboAltSymbolLeft, plotsettings.vcDetailsPlot)
                    If plotsettings.t.endch.isInRange = False Then adjustRightHandSymbol(newData.dProfileAnnotations.cboAltSymbolRight, plotsettings.vcDetailsPlot)
                End If


            End If
        End If

        ' The flag is cleared so the shared moresettings object does not carry a flipped state
        ' into the next curve's plotting.
        plotsettings.moresettings.detailsFlipped = False
    End Sub


End Class

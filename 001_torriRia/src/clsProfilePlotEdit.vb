Option Compare Text
''' <summary>
''' Plot data for one vertical curve. checkPlottedChainages must run before measurePlot or
''' initialPlot, as it sets the range test, plotted chainages, styles and level range these use.
''' </summary>
Public Class clsProfilePlotEdit

    Public dProfileAnnotations As clsgenericProfileAnnotations


    Public scalex1, scaley2, datum3, originx4, originy5, topLinePosition As Double
    Public roadName As String
    Public startProfileChainage6, endProfileChainage7, ipChainage, vcLength As Double
    Public curveStartChainage8 As Double
    Public curveStartLevel As Double
    Public curveEndChainage, curveEndLevel As Double
    Public startPoly As New clsProfilePlotDetailsVertical
    Public endPoly As New clsProfilePlotDetailsVertical
    Public horizontalPoly As New clsProfilePlotDetailsHorizontal

    Public startPolyHighY As Double


    'over all size of the page used for plotting
    Public maximumLevelWorld As Double
    Public minimumLevelWorld As Double
    Public maximumLevelPlotted As Double
    Public minimumLevelPlotted As Double

    'final plottedinfo
    Public startDeltaX As Double
    Public endDeltaX As Double
    Public AboveClearance9 As Double 'currently 4mm allowance above all
    Public belowClearance10 As Double 'currently 4mm allowance above all
    Public verticalOverHang11 As Double 'currently 2mm allowance above all
    Public rangeTest12 As profileRangeCheck


    'the styles for start / end vertical curve & horizontal details
    'get assigned once a grouping ID is known
    Public startLineID, endLineID, horizLineID As Integer
    Public beginVCStyle, endVCStyle, horizDetails As clsPlotDrawAllItems

    Public labelscache As clsAutocadEntities


    Public moresettings As RoadsDrainsCommunicator.clsPlotSettings99
    Public plotkeyEntireCurve As clsXDATAProfilePlot

    'Each Page contains ALL the items to be plotted on that page (including start/end of curve, horizontal/vertical curve, etc.
    'So this will be the main place where all plot items will eventually be plotted!!
    Public labelsHolder As clsPlotDrawAllItems

    Public vc As clsVCCopy

    Public txtdmindistToDetailsHor, txtdDetailsYAdjustment, minimumClearance As Double


    Public startIsCommon, nextIsCommon As Boolean


    Public idNumber As Integer
    Public curveGroupNumber As Integer

    Public lastXValue As Double

    Public endVCVertical As Double

    ''' <summary>
    ''' Wire the back references the children need for their keys; startEndFlag decides BVC or EVC.
    ''' </summary>
    Public Sub New()
        startPoly.plotSettings = Me
        startPoly.startEndFlag = profileStartEndTag.startPosition
        endPoly.plotSettings = Me
        endPoly.startEndFlag = profileStartEndTag.endPosition
        horizontalPoly.plotSettings = Me
        plotkeyEntireCurve = New clsXDATAProfilePlot
        labelsHolder = New clsPlotDrawAllItems
    End Sub


    ''' <summary>
    ''' Styles not yet assigned leave their line ID unchanged.
    ''' </summary>
    Public Sub searchforlineids()
        If beginVCStyle IsNot Nothing Then startLineID = beginVCStyle.returnPolyLineID
        If endVCStyle IsNot Nothing Then endLineID = endVCStyle.returnPolyLineID
        If horizDetails IsNot Nothing Then horizLineID = horizDetails.returnPolyLineID
    End Sub

    Public Sub measurePlot(ByVal passthrclass As clsProfileEditingUS)
        ' Stays at this sentinel when the curve is out of range.
        startPolyHighY = -1.0E+30
        If rangeTest12 = profileRangeCheck.Ignore Then Exit Sub
        maximumLevelPlotted = originy5 + plotmm(maximumLevelWorld, topLinePosition, datum3, scaley2)
        minimumLevelPlotted = originy5 + plotmm(minimumLevelWorld, topLinePosition, datum3, scaley2)

        ' The bar's key must exist before the clearance is stored or read.
        If horizontalPoly IsNot Nothing Then horizontalPoly.setUpKey()

        If passthrclass IsNot Nothing Then
            'add a clearance change to the edit struct
            If passthrclass.editxd.source = "D99" Then
                ' Clearance is the picked Y less the top plotted level, e.g. 152.0 - 140.0 = 12.0.
                ' A pick below the top gives a negative clearance, which puts the details below.
                Dim cls As Double = passthrclass.entityXYFound.coords(0).Y - maximumLevelPlotted
                ' Same "HC" + key string that returnMinClearance searches for.
                Dim returnString As String = "HC" + horizontalPoly.itemKeyMaker.makeFullFirstPart + "\G#@" + cls.ToString
                zdat.storedEditStuff.addData(plotEngineType.roadprofile, returnString, horizontalPoly.itemKeyMaker.roadID, horizontalPoly.itemKeyMaker.profileNumber, 0)
            End If
        End If

        ' Read after the edit above is stored.
        minimumClearance = returnMinClearance()

        startPolyHighY = maximumLevelPlotted + minimumClearance


    End Sub


    Public Sub initialPlot(ByVal labelsPlotting As List(Of clsMyObjectCollection), ByVal passthrclass As clsProfileEditingUS)
        '"assign distributed chainages" has been used
        'in the past this would turn off certain bits & pieces
        '& sometimes labelling could be turned off in plot settings
        'these tags no longer exist in this plotting technique

        If rangeTest12 = profileRangeCheck.Ignore Then Exit Sub

        maximumLevelPlotted = originy5 + plotmm(maximumLevelWorld, topLinePosition, datum3, scaley2)
        minimumLevelPlotted = originy5 + plotmm(minimumLevelWorld, topLinePosition, datum3, scaley2)

        ' The bar's key is needed by returnMinClearance below.
        If horizontalPoly IsNot Nothing Then horizontalPoly.setUpKey()

        If passthrclass IsNot Nothing Then
            'add a clearance change to the edit struct
            If passthrclass.editxd.source = "D99" Then
                Dim cls As Double = passthrclass.entityXYFound.coords(0).Y - maximumLevelPlotted
                Dim returnString As String = "HC" + horizontalPoly.itemKeyMaker.makeFullFirstPart + "\G#@" + cls.ToString
                zdat.storedEditStuff.addData(plotEngineType.roadprofile, returnString, horizontalPoly.itemKeyMaker.roadID, horizontalPoly.itemKeyMaker.profileNumber, 0)
            End If
        End If


        'first try using the VC items
        minimumClearance = returnMinClearance()
        ' Start is shared with the previous curve's end, so no marker is drawn. The shift is
        ' measured from lastXValue, e.g. start at x 250 with lastXValue 262 gives -12, which moves
        ' the bar's left end right by 12.
        If startIsCommon Then
            'take no action - vc start & end are the same
            startDeltaX = plotmm(startPoly.vcChainage, 0, startProfileChainage6, scalex1) + originx4 - lastXValue
            If lastXValue < -1.0E+29 Then startDeltaX = -1.0E+30
        Else
            plotVertical(labelsPlotting, startPoly, startDeltaX, "S")
        End If

        ' Always called; plotVertical itself skips ends outside the profile.
        plotVertical(labelsPlotting, endPoly, endDeltaX, "E")

        'let the next bit plot tidy this up
        plotHorizontal(labelsPlotting)

    End Sub

    ''' <summary>
    ''' A saved "HC" entry overrides the default txtdmindistToDetailsHor; blank or whitespace counts
    ''' as none.
    ''' </summary>
    Function returnMinClearance() As Double
        Dim profiletype As String = horizontalPoly.itemKeyMaker.makeFullFirstPart
        profiletype = "HC" + profiletype


        Dim txt As String = zdat.storedEditStuff.findProfiledata _
                                (horizontalPoly.itemKeyMaker.roadID, _
                                 horizontalPoly.itemKeyMaker.profileNumber, _
                                 profiletype)

        If Trim(txt) = "" Then Return txtdmindistToDetailsHor

        Return myUVal(txt)

    End Function

    ''' <summary>
    ''' verticalDeltaX returns the marker width, or -1.0E+30 when nothing is drawn, which
    ''' plotHorizontal tests for.
    ''' </summary>
    Public Sub plotVertical(ByVal labelsPlotting As List(Of clsMyObjectCollection), _
                             ByVal verticalPoly As clsProfilePlotDetailsVertical, _
                             ByRef verticalDeltaX As Double, _
                             ByVal position As String)
        verticalDeltaX = -1.0E+30
        'this is an endpoint - either start or end of a vertical curve
        'only plot if needed !!!
        If rangeTest12 = profileRangeCheck.Ignore Then Exit Sub

        ' Only ends inside the profile extents are drawn.
        If verticalPoly.rangeTest = profileRangeCheck.plotUsingVC Then
            'all ok to fall through !!!
        Else
            Exit Sub
        End If

        verticalPoly.setUpKey()
        'get details for plotting
        Dim px As Double = originx4 + plotmm(verticalPoly.vcChainage, 0, startProfileChainage6, scalex1)
        Dim py As Double = originy5 + plotmm(verticalPoly.vcLevel, topLinePosition, datum3, scaley2)
        Dim pa As Double = 0
        'initialise other items

        Dim newLabels As New List(Of clsMyObjectCollection)
        Dim labelKey As String = verticalPoly.itemKeyMaker.makeLabelKeystring


        'this is each line item - it is only plotted once
        'contains literally the items to be plotted
        'the groupID / lineID that is assigned to all things that should 
        'be in the same category

        'clear the holder memory stream
        'this is kept plain vanilla at all times
        removeEdits(labelsHolder.plotVar)

        'de-heavy handed
        verticalPoly.plotStyle.plotVar = labelsHolder.plotVar
        ' Without the "HC" prefix this is the marker's own saved edit, not the clearance.
        Dim searchs As String = verticalPoly.itemKeyMaker.makeFullFirstPart
        Dim savedVal As String = zdat.storedEditStuff.findProfiledata _
                              (verticalPoly.itemKeyMaker.roadID, _
                               verticalPoly.itemKeyMaker.profileNumber, searchs)

        Dim cols As clsPlotItemEdited

        cols = New clsPlotItemEdited

        'default to original item
        If Trim(savedVal) = "" Then
            cols.lineDeltas = verticalPoly.plotStyle.setToTheLine
        Else
            cols.breakstring(savedVal)
            'insert point is near
        End If

        cols.insert.x = px
        cols.insert.y = py
        cols.insertEdit = 1


        'any offset
        Dim pyOffset As Double = (maximumLevelPlotted + txtdDetailsYAdjustment + minimumClearance)
        If minimumClearance < 0 Then
            pyOffset = (maximumLevelPlotted - txtdDetailsYAdjustment + minimumClearance)
        End If

        'this can be shifted further as it is the final one come.
        'it has enough natural clearance
        If nextIsCommon And position = "E" Then
            Dim summer As Double = pyOffset
            If minimumClearance < 0 Then
                summer = Math.Min(summer, endVCVertical - txtdDetailsYAdjustment)
                cols.setMinusSignLineDeltas()
                cols.slotIn3rdDelta(summer)
            Else
                summer = Math.Max(summer, endVCVertical + txtdDetailsYAdjustment)
                cols.setPlusSignLineDeltas()
                cols.slotIn3rdDelta(summer)
            End If
        Else
            If minimumClearance < 0 Then
                cols.setMinusSignLineDeltas()
                cols.slotIn3rdDelta(maximumLevelPlotted + (-txtdDetailsYAdjustment) + minimumClearance)
            Else
                cols.setPlusSignLineDeltas()
                cols.slotIn3rdDelta(maximumLevelPlotted + txtdDetailsYAdjustment + minimumClearance)
            End If

        End If

        ' Stored on every plot, so the saved entry always holds the latest insert point.
        Dim returnString As String = verticalPoly.itemKeyMaker.makeFullFirstPart + "\G#@" + cols.makestring
        zdat.storedEditStuff.addData(plotEngineType.roadprofile, returnString, verticalPoly.itemKeyMaker.roadID, verticalPoly.itemKeyMaker.profileNumber, verticalPoly.vcChainage)

        'real plotting done here
        'it could return an ansicode string that can be used for the final assembly
        'it will also return a itemholder class that combines all items plotted
        verticalPoly.plotStyle.plot(verticalPoly.itemKeyMaker.labelID1, newLabels, False, _
                                 verticalPoly.itemKeyMaker.groupID2, _
                                 px, py, True, pa, labelKey, 1.0, -1, Nothing, labelscache, False, moresettings, Nothing)

        'add the generated items to the collection - 
        'so may be rotated, turned off / diplayed etc. prior to final plotting
        labelsPlotting.AddRange(newLabels)

        ' The width comes from vertices 0 and 3 of the first polyline of a matching item; a later
        ' match overwrites it. Too few vertices leaves the previous value.
        For Each lb In newLabels
            If lb.polylines.Count > 0 Then
                Dim itemkeys As New clsXDATAProfilePlot
                itemkeys.breakXDataString(lb.setOutXData)

                If itemkeys.styleLineID4 = verticalPoly.itemKeyMaker.styleLineID4 Then
                    'this is the one that will be used
                    Try
                        verticalDeltaX = lb.polylines(0).coords(0).X - lb.polylines(0).coords(3).X

                    Catch ex As Exception

                    End Try
                End If

            End If
        Next

    End Sub
    ''' <summary>
    ''' Draws nothing without a style.
    ''' </summary>
    Public Sub plotHorizontal(ByVal labelsPlotting As List(Of clsMyObjectCollection))
        If rangeTest12 = profileRangeCheck.Ignore Then Exit Sub


        'this is the horizontal bit
        'firstly differentiate between rectangle or elipse
        'only plot if required
        If horizontalPoly.plotStyle Is Nothing Then
            Exit Sub

        End If

        horizontalPoly.setUpKey()
        'I only need to know the SVC start to now



        Dim leftHorizChainage As Double = startPoly.plottedChainage
        Dim rightHorizChainage As Double = endPoly.plottedChainage

        Dim labelKey As String = horizontalPoly.itemKeyMaker.makeLabelKeystring

        'de-heavy handed
        horizontalPoly.plotStyle.plotVar = labelsHolder.plotVar

        Dim searchs As String = horizontalPoly.itemKeyMaker.makeFullFirstPart

        Dim heightLine, bottomLine As New clsXYPoint
        Dim height As Double = 0
        Dim newLabels As New List(Of clsMyObjectCollection)
        heightLine.y = maximumLevelPlotted + minimumClearance
        bottomLine.y = maximumLevelPlotted + minimumClearance

        heightLine.x = originx4 + plotmm(leftHorizChainage, 0, startProfileChainage6, scalex1)
        bottomLine.x = originx4 + plotmm(rightHorizChainage, 0, startProfileChainage6, scalex1)


        'reposition the left & right points to AVOID removing the vertical details
        If startDeltaX > -1.0E+29 Then heightLine.x -= startDeltaX
        If endDeltaX > -1.0E+29 Then bottomLine.x -= endDeltaX
        'further move to the left by the given amount

        Dim ipPoint As New clsXYPoint
        ipPoint.y = heightLine.y
        ' The insert is the midpoint, so the deltas are plus and minus half the length, e.g. ends
        ' 100 and 160 give 130 with deltas -30 and +30.
        ipPoint.x = (heightLine.x + bottomLine.x) * 0.5

        Dim savedVal As String = zdat.storedEditStuff.findProfiledata _
                           (horizontalPoly.itemKeyMaker.roadID, _
                            horizontalPoly.itemKeyMaker.profileNumber, searchs)


        Dim cols As clsPlotItemEdited

        cols = New clsPlotItemEdited

        'default to original item
        If Trim(savedVal) = "" Then
            cols.lineDeltas.Clear()
            Dim strtpnt As New clsXYPoint
            strtpnt.x = heightLine.x - ipPoint.x
            strtpnt.y = 0
            cols.lineDeltas.Add(strtpnt)
            strtpnt = New clsXYPoint
            strtpnt.x = bottomLine.x - ipPoint.x
            strtpnt.y = 0
            cols.lineDeltas.Add(strtpnt)

            'its a new row needing the bottom line also !!!
        Else
            cols.lineDeltas.Clear()

            'retain the x value from the found one
            Dim strtpnt As New clsXYPoint
            strtpnt.x = heightLine.x - ipPoint.x
            strtpnt.y = 0
            cols.lineDeltas.Add(strtpnt)
            strtpnt = New clsXYPoint
            strtpnt.x = bottomLine.x - ipPoint.x
            strtpnt.y = 0
            cols.lineDeltas.Add(strtpnt)
            'lets not breakstring - so all chainages are changed

        End If

        cols.insert.x = ipPoint.x
        cols.insert.y = ipPoint.y
        cols.insertEdit = 1


        Dim returnString As String = horizontalPoly.itemKeyMaker.makeFullFirstPart + "\G#@" + cols.makestring
        zdat.storedEditStuff.addData(plotEngineType.roadprofile, returnString, horizontalPoly.itemKeyMaker.roadID, horizontalPoly.itemKeyMaker.profileNumber, horizontalPoly.ipChainage)


        'real plotting done here
        'it could return an ansicode string that can be used for the final assembly
        'it will also return a itemholder class that combines all items plotted
        horizontalPoly.plotStyle.plot(horizontalPoly.itemKeyMaker.labelID1, newLabels, False, _
                                 horizontalPoly.itemKeyMaker.groupID2, _
                                 ipPoint.x, ipPoint.y, True, height, labelKey, 1.0, -1, Nothing, labelscache, False, moresettings, Nothing)

        'add the generated items to the collection - 
        'so may be rotated, turned off / diplayed etc. prior to final plotting
        labelsPlotting.AddRange(newLabels)

        ' Ends clamped to the profile extents get the alternative symbol; an empty name keeps the
        ' original.
        If startPoly.notPlotted Then
            adjustLeftHandSymbol(dProfileAnnotations.cboAltSymbolLeft, newLabels)
        End If

        If endPoly.notPlotted Then
            adjustRightHandSymbol(dProfileAnnotations.cboAltSymbolRight, newLabels)
        End If


        ' Read by the startIsCommon branch of initialPlot; -1.0E+30 if nothing was plotted.
        lastXValue = highestPlottedX(newLabels)

    End Sub

    ''' <summary>
    ''' Returns -1.0E+30 for an empty list.
    ''' </summary>
    Public Function highestPlottedX(ByVal plotitems As List(Of clsMyObjectCollection)) As Double
        Dim returnValue As Double = -1.0E+30


        For Each itm In plotitems
            returnValue = Math.Max(itm.maximumXValue, returnValue)
        Next

        Return returnValue
    End Function

    Public Sub adjustLeftHandSymbol(ByVal newSymbol As String, ByVal plotitems As List(Of clsMyObjectCollection))

        'Adjust the left hand symbol somehow
        If Trim(newSymbol) = "" Then Exit Sub

        'we want to change the compatible join arrow to one that simply links to nothing symbol

        For Each itm In plotitems
            itm.adjustLeftHandSymbol(newSymbol)
        Next

    End Sub

    Public Sub adjustRightHandSymbol(ByVal newSymbol As String, ByVal plotitems As List(Of clsMyObjectCollection))

        'Adjust the right hand symbol somehow
        If Trim(newSymbol) = "" Then Exit Sub


        For Each itm In plotitems
            itm.adjustRightHandSymbol(newSymbol)
        Next

    End Sub

    ''' <summary>
    ''' A curve wholly after or before the profile is set to Ignore at every level. Otherwise each
    ''' end is clamped to the profile extents.
    ''' </summary>
    Public Sub checkPlottedChainages()
        'the smallest plotted chainage is that of the curve start
        'this is the distance from the label text

        startPoly.vcChainage = curveStartChainage8
        startPoly.vcLevel = curveStartLevel

        endPoly.vcChainage = curveEndChainage
        endPoly.vcLevel = curveEndLevel

        startPoly.txtdDetailsYAdjustment = txtdDetailsYAdjustment
        startPoly.txtdmindistToDetailsHor = txtdmindistToDetailsHor
        endPoly.txtdDetailsYAdjustment = txtdDetailsYAdjustment
        endPoly.txtdmindistToDetailsHor = txtdmindistToDetailsHor

        horizontalPoly.ipChainage = ipChainage

        If startPoly.vcChainage > endProfileChainage7 Then
            rangeTest12 = profileRangeCheck.Ignore
            startPoly.rangeTest = profileRangeCheck.Ignore
            endPoly.rangeTest = profileRangeCheck.Ignore

        Else
            rangeTest12 = profileRangeCheck.plotUsingProfileExtents

            If endPoly.vcChainage < startProfileChainage6 Then
                rangeTest12 = profileRangeCheck.Ignore
                startPoly.rangeTest = profileRangeCheck.Ignore
                endPoly.rangeTest = profileRangeCheck.Ignore
            Else
                'in range - no id numbers can be assigned at this point
                rangeTest12 = profileRangeCheck.plotUsingProfileExtents

                'work out which chainage to plot the start poly at
                'assume all plotOn

                If startPoly.vcChainage < startProfileChainage6 Then
                    ' Clamped start: plotVertical skips it, and plotHorizontal swaps in the left
                    ' alternative symbol.
                    startPoly.plottedChainage = startProfileChainage6
                    startPoly.notPlotted = True
                    startPoly.rangeTest = profileRangeCheck.plotUsingProfileExtents

                Else
                    startPoly.plottedChainage = startPoly.vcChainage
                    startPoly.notPlotted = False
                    startPoly.rangeTest = profileRangeCheck.plotUsingVC
                End If

                ' Clamped end: plotVertical skips it, and plotHorizontal swaps in the right
                ' alternative symbol.
                If endPoly.vcChainage > endProfileChainage7 Then
                    endPoly.plottedChainage = endProfileChainage7
                    endPoly.notPlotted = True
                    endPoly.rangeTest = profileRangeCheck.plotUsingProfileExtents

                Else
                    endPoly.plottedChainage = endPoly.vcChainage
                    endPoly.notPlotted = False
                    endPoly.rangeTest = profileRangeCheck.plotUsingVC
                End If

                'base on these to groupings
                startPoly.groupID2 = plotkeyEntireCurve.groupID2
                endPoly.groupID2 = plotkeyEntireCurve.groupID2
                horizontalPoly.groupID2 = plotkeyEntireCurve.groupID2

                'base on these to drawingStyles
                'set once - no need to keep determining 
                startPoly.lineID4 = startLineID
                endPoly.lineID4 = endLineID
                horizontalPoly.lineID4 = horizLineID

                startPoly.plotStyle = beginVCStyle
                endPoly.plotStyle = endVCStyle
                horizontalPoly.plotStyle = horizDetails

                'define the plot chainages
                Dim i As Double = startPoly.plottedChainage - 1
                Dim exitNow As Boolean = False

                maximumLevelWorld = -1.0E+30
                minimumLevelWorld = 1.0E+30

                ' Spans over 10000 units are sampled only for their first 10001 points.
                For mks = 0 To 10000


                    'prevents overlapping minimal difference plottedchainages
                    'that just plots an additional unwanted line
                    i += 1

                    If i > endPoly.plottedChainage Then
                        i = endPoly.plottedChainage
                        exitNow = True
                    End If

                    Dim profileLevel As Double

                    'find the profile level
                    vc.getLevel(i, profileLevel)

                    maximumLevelWorld = Math.Max(maximumLevelWorld, profileLevel)
                    minimumLevelWorld = Math.Min(minimumLevelWorld, profileLevel)

                    If exitNow Then
                        'got to the end - exit
                        Exit Sub
                    End If
                    'end part loop stuff
                Next
            End If
        End If


    End Sub

End Class

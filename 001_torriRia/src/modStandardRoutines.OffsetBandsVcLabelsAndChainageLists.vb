' Builds the drawing data for profile and section label bands and re-plots vertical-curve detail
' labels after a flip; it also holds small helpers for section lists, GUID suffixes and
' chainage-list files. plotOffsetsBandUsingStyle fills each band position's toplot list through
' addbanddata or createCodeEntry, then passes the whole list to plotandcrank to draw.
' vcdetailsentitiesDeleteAndFlip collects label keys through gatherentityKeys and
' gatherBlockInserts and reads insert points before deleting the drawn entities. It then toggles
' the flip flags in zdat.storedEditStuff, saves them and re-plots each curve in the group. Option
' Compare Text makes the module's string comparisons, such as the InStr tests on GUIDs,
' case-insensitive.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Drawing.Imaging
Imports System.IO
Imports csdControls
Imports RoadsDrainsCommunicator
Imports TD_Mgd

Partial Public Module modStandardRoutines
    ''' <summary>
    ''' Each position's plotmode, toplot and plotted values are reset and rebuilt on every call. The
    ''' group, drawing ID, crank distance and crank settings that reach plotandcrank are read from
    ''' settings, not from the like-named parameters.
    ''' </summary>
    Public Sub plotOffsetsBandUsingStyle(groupname As String, topLineY As Double, bottomlineY As Double, ByRef labelsplotting As List(Of clsMyObjectCollection),
                                         basicSetting As clsfrmProfBasics, globalSettings As clsXsectGlobals1, localSettings As clsXsectLocal2, txtIdrawingID As Integer,
                                         labelscache As clsAutocadEntities, leftTextStyle As clsPlotDrawAllItems, lineOnlyStyle As clsPlotDrawAllItems, textstyle As clsPlotDrawAllItems,
                                         crankdist As Double, crankOptions As String, plotOffsetList As List(Of clsfrmprofilePlotChainagePosition), settings As clsOffsetPlotTransfer)
        ' In layer mode each position is matched by offset against settings.layerData. A match
        ' adds the full tagged-point record, so the band style can draw any of its fields.
        If settings.isLayer Then
            For Each vals In plotOffsetList
                vals.plotmode = whatToPlot.plotNothing
                vals.toplot.Clear()
                vals.plotted = False
                vals.plotmode = whatToPlot.plotNothing
                'find data
                Dim itemNum As Integer = searchOffset(vals.actualChainage, settings.layerData)
                ' In modes 1 and 2 an unmatched position still draws its line with empty text. In
                ' mode 3 it is skipped, so it stays plotNothing with plotted False. Any other mode
                ' value leaves plotNothing but still sets plotted True.
                Select Case settings.optoffsetstouse
                    Case 1, 2
                        If itemNum >= 0 Then
                            vals.plotmode = whatToPlot.plotlinetextnormal
                            addbanddata(vals.toplot, settings.layerData.taggedpts(itemNum))
                        Else
                            vals.plotmode = whatToPlot.plotlineonly
                            Dim st As String = ""
                            Dim entrylinetext As New clsTextAndSet(st, "T", "S")
                            vals.toplot.Add(entrylinetext)
                        End If
                    Case 3
                        If itemNum >= 0 Then
                            vals.plotmode = whatToPlot.plotlinetextnormal
                            addbanddata(vals.toplot, settings.layerData.taggedpts(itemNum))
                        Else
                            Continue For
                        End If
                End Select
                ' A text position within 0.001 of the left text edge is marked as the first label.
                ' For example, 100.0004 against an edge of 100.0 differs by 0.0004, so it becomes
                ' plotlinetextFirst.
                If vals.plotmode = whatToPlot.plotlinetextnormal Then
                    If Math.Abs(vals.actualChainage - localSettings.xleftDrawText.world) < 0.001 Then vals.plotmode = whatToPlot.plotlinetextFirst
                End If
                vals.plotted = True
            Next
        Else
            ' In non-layer mode the label comes from an interpolated level, a code, or the offset
            ' itself, depending on the settings flags.
            For Each valsitem In plotOffsetList
                Dim vals As clsfrmprofilePlotChainagePosition = valsitem
                vals.plotmode = whatToPlot.plotNothing
                vals.toplot.Clear()
                vals.plotted = False
                Dim ok As Boolean = False
                Dim interpolatedLevel As Double
                Dim codeposition As Integer
                ' When interpolation is meaningful, a failed lookup stores -1.0E+30 as a "no
                ' level" marker. In code mode the lookup is run only to get codeposition. In every
                ' other case ok stays False and codeposition stays 0.
                If settings.interpolationIsMeaningful Then
                    ok = settings.htDiffInterpolation.FindLevelOnSection(vals.actualChainage, interpolatedLevel, codeposition)
                    If ok = False Then interpolatedLevel = -1.0E+30
                Else
                    If settings.isCodes Then
                        ok = settings.htDiffInterpolation.FindLevelOnSection(vals.actualChainage, interpolatedLevel, codeposition)
                    End If
                End If
                'restrict to code  to plot
                If settings.isDesign Or settings.isCodes Or settings.isCSDSurface Then
                    If codeposition > 0 Then
                        If yesToZeroOne(settings.asection.xsectCLS(codeposition).Plot) <> "1" Then
                            Continue For
                        End If
                    End If
                End If

                ' The absolute value also applies to the -1.0E+30 marker, turning it into
                ' +1.0E+30.
                If settings.takeAbsValues Then
                    interpolatedLevel = Math.Abs(interpolatedLevel)
                End If
                ' itemNum is the index of this offset in localOffsetList, or negative when it is
                ' absent; only modes 2 and 3 use it.
                Dim itemNum As Integer = searchOffset(vals.actualChainage, settings.localOffsetList)
                ' In offset-selection mode the label is the offset itself. It is formatted by
                ' fPbFormat with numdec, trimmed, wrapped in prefix and suffix, and passed through
                ' removeUnder. Offsets at or below -1.0E+29 are treated as missing and get a line
                ' with empty text.
                If settings.isOffsetsSelection Then
                    If vals.actualChainage > -1.0E+29 Then
                        vals.plotmode = whatToPlot.plotlinetextnormal
                        Dim searchch As Double
                        If settings.takeAbsValueOfOffsets Then
                            searchch = Math.Abs(vals.actualChainage)
                        Else
                            searchch = vals.actualChainage
                        End If
                        Dim st As String = settings.txtSTextPrefix & Trim(myUtility.fPbFormat(searchch, 10, settings.numdec)) & settings.txtSTextSuffix
                        st = removeUnder(st)
                        Dim entrylinetext As New clsTextAndSet(st, "T", "S")
                        vals.toplot.Add(entrylinetext)
                    Else
                        vals.plotmode = whatToPlot.plotlineonly
                        Dim st As String = ""
                        Dim entrylinetext As New clsTextAndSet(st, "T", "S")
                        vals.toplot.Add(entrylinetext)
                    End If

                Else
                    ' Mode 1 labels every position that has a level. Mode 2 labels only positions
                    ' found in localOffsetList and draws a bare line elsewhere. Mode 3 skips
                    ' positions not in the list. In code mode all three delegate to
                    ' createCodeEntry.
                    Select Case settings.optoffsetstouse
                        Case 1
                            If settings.isCodes Then
                                createCodeEntry(codeposition, settings, vals, localSettings.chainage, settings.codeLookUp)
                            Else
                                If ok Then
                                    vals.plotmode = whatToPlot.plotlinetextnormal
                                    Dim st As String = settings.txtSTextPrefix & Trim(myUtility.fPbFormat(interpolatedLevel, 10, settings.numdec)) & settings.txtSTextSuffix
                                    st = removeUnder(st)
                                    Dim entrylinetext As New clsTextAndSet(st, "T", "S")
                                    vals.toplot.Add(entrylinetext)
                                Else
                                    vals.plotmode = whatToPlot.plotlineonly
                                    Dim st As String = ""
                                    Dim entrylinetext As New clsTextAndSet(st, "T", "S")
                                    vals.toplot.Add(entrylinetext)
                                End If
                            End If
                        Case 2
                            If settings.isCodes Then
                                createCodeEntry(codeposition, settings, vals, localSettings.chainage, settings.codeLookUp)
                            Else
                                If itemNum >= 0 Then
                                    vals.plotmode = whatToPlot.plotlinetextnormal
                                    Dim st As String
                                    ' A listed position whose level lookup failed still gets a
                                    ' text entry, but with an empty string.
                                    If ok Then
                                        st = settings.txtSTextPrefix & Trim(myUtility.fPbFormat(interpolatedLevel, 10, settings.numdec)) & settings.txtSTextSuffix
                                    Else
                                        st = ""
                                    End If
                                    st = removeUnder(st)
                                    Dim entrylinetext As New clsTextAndSet(st, "T", "S")
                                    vals.toplot.Add(entrylinetext)
                                Else
                                    vals.plotmode = whatToPlot.plotlineonly
                                    Dim st As String = ""
                                    Dim entrylinetext As New clsTextAndSet(st, "T", "S")
                                    vals.toplot.Add(entrylinetext)
                                End If
                            End If
                        Case 3
                            If settings.isCodes Then
                                ' Mode 3 with codes adds nothing when no code was found, so that
                                ' position remains plotNothing yet is later marked as plotted.
                                If codeposition > 0 Then createCodeEntry(codeposition, settings, vals, localSettings.chainage, settings.codeLookUp)
                            Else

                                If itemNum >= 0 Then
                                    vals.plotmode = whatToPlot.plotlinetextnormal
                                    Dim st As String
                                    If ok Then
                                        st = settings.txtSTextPrefix & Trim(myUtility.fPbFormat(interpolatedLevel, 10, settings.numdec)) & settings.txtSTextSuffix
                                    Else
                                        st = ""
                                    End If
                                    st = removeUnder(st)
                                    Dim entrylinetext As New clsTextAndSet(st, "T", "S")
                                    vals.toplot.Add(entrylinetext)
                                Else
                                    Continue For
                                End If
                            End If
                    End Select
                End If
                If vals.plotmode = whatToPlot.plotlinetextnormal Then
                    If Math.Abs(vals.actualChainage - localSettings.xleftDrawText.world) < 0.001 Then vals.plotmode = whatToPlot.plotlinetextFirst
                End If
                ' With a label style applied, the simple text entry built above is discarded and
                ' replaced by a full tag record. Level, offset, chainage, tag text and x,y can
                ' then be placed by the style. The level may still be the -1.0E+30 marker.
                If settings.chkApplyLabelStyle = "1" Then
                    Dim newTag As New clsTagsIntersection
                    newTag.tagclass = New clsTags
                    vals.toplot.Clear()
                    newTag.level = interpolatedLevel
                    newTag.offset = vals.actualChainage
                    ' A section band records the section's own chainage. Any other engine type
                    ' uses the position value as the chainage.
                    If settings.plotEngineType = plotEngineType.sections Then
                        newTag.chainage = localSettings.chainage
                    Else
                        newTag.chainage = vals.actualChainage
                    End If

                    newTag.alignmentname = localSettings.roadName
                    newTag.tagclass.objectType = ""
                    newTag.tagclass.layer = ""
                    ' Tag text comes from the code lookup only when a code position was found;
                    ' otherwise it is blank.
                    If codeposition > 0 Then
                        newTag.tagclass.tagText = settings.codeLookUp.lookupitem(localSettings.chainage, settings.asection.xsectCLS(codeposition).desLabelQZ)
                    Else
                        newTag.tagclass.tagText = ""
                    End If

                    ' Converts the offset to drawing coordinates on the current section and stores
                    ' them in the tag's xint and yint.
                    settings.section.computeXY(newTag.offset, newTag.xint, newTag.yint)
                    addbanddata(vals.toplot, newTag)
                End If
                ' Positions left by Continue For never reach this line and keep plotted False.
                vals.plotted = True
            Next
        End If

        plotandcrank(settings.cboAddToGroup, topLineY, bottomlineY, labelsplotting, basicSetting, globalSettings, localSettings, settings.txtIDrawingID,
                     labelscache, leftTextStyle, lineOnlyStyle, textstyle, settings.txtdcrankdistance, settings.cboCrankSettings, plotOffsetList, settings.profileChainageOffset)
    End Sub
    ''' <summary>
    ''' Decodes the clicked entity's xdata into road, profile, page, group and IP numbers, then
    ''' rebuilds the VC list for that profile's chainage range. It finds the IP and the group of
    ''' curves that share its labels. The old labels are deleted and each curve's flip flag is
    ''' toggled, or cleared when isReset is set, before the group is plotted again.
    ''' </summary>
    Public Sub vcdetailsentitiesDeleteAndFlip(xdata As String, acadEnt As clsAutocadEntities, vc As clsVCCopy, roadname As String, isReset As Boolean)
        Dim vcedit As New clsVcDetailsFromXData
        vcedit.breakstring(xdata)
        Dim section As clsPlottingInformation0 = zdat.plottingInformation.addPlotItem(vcedit.roadNumber)
        ' profileNumber is 1-based: with 3 ranges, profileNumber 3 reads index 2, and 4 exits.
        If vcedit.profileNumber > section.ranges.ranges.Count Then
            Exit Sub
        End If
        Dim plotaproile = section.ranges.ranges.Item(vcedit.profileNumber - 1)
        'set up common vcs 
        Dim vcs As New clsfrmxsectvcprofiles2
        vcs.vcdetails = vc
        vcs.createVCListForRange(plotaproile.startCh, plotaproile.endCh)
        vcs.addtocommonlist()
        Dim vcIP As vcdataIP = Nothing
        ' If no IP in the range has the decoded number, the routine exits before anything is
        ' deleted or changed.
        For Each item In vcs.iplist
            If item.IPNo = vcedit.VCIPNumber Then
                vcIP = item
                Exit For
            End If
        Next
        If vcIP Is Nothing Then Exit Sub
        ' An IP outside any common group gets a one-member group, so the loops below treat both
        ' cases alike.
        Dim vcthesame As clsCommonGroup = vcs.returnCommonGroup(vcIP)
        If vcthesame Is Nothing Then
            vcthesame = New clsCommonGroup
            vcthesame.grouplist.Add(vcIP)
        End If
        'make signatures
        'BVC,EVC,CVC,DVC
        Dim firstdeleteVCET As New Dictionary(Of String, clsAutocadARDApplication)
        Dim seconddeleteVCText As New Dictionary(Of String, clsAutocadARDApplication)

        Dim stylebvc As String = section.findstyle("BVC")
        Dim styleevc As String = section.findstyle("EVC")
        Dim stylecvc As String = section.findstyle("CVC")
        Dim styledvc As String = section.findstyle("DVC")

        'reference P-1 and P-2
        Dim newvcdata(4) As vcdetailsAllData
        For i = 1 To 4
            newvcdata(i) = New vcdetailsAllData
        Next
        newvcdata(1).stylename = stylebvc
        newvcdata(1).referencelabel = "P-1"
        newvcdata(1).source = "S"
        newvcdata(2).stylename = styleevc
        newvcdata(2).referencelabel = "P-2"
        newvcdata(2).source = "E"
        newvcdata(3).stylename = stylecvc
        newvcdata(3).referencelabel = "P-5"
        newvcdata(3).source = "C"
        newvcdata(4).stylename = styledvc
        newvcdata(4).referencelabel = "P-3"
        newvcdata(4).source = "D"
        Dim vcetdetails(4) As clsPlotDrawAllItems

        ' An empty edit record is created when none exists, so the flip flags below always have
        ' somewhere to be stored.
        Dim edits = zdat.storedEditStuff.returnEditsForRoadProfile(vcedit.roadNumber, vcedit.profileNumber)
        If edits Is Nothing Then
            'we have an empty entry - this is so at least we have something in the list for the reset routine below.
            zdat.storedEditStuff.addData(plotEngineType.roadprofile, "", vcedit.roadNumber, vcedit.profileNumber, 0)
            edits = zdat.storedEditStuff.returnEditsForRoadProfile(vcedit.roadNumber, vcedit.profileNumber)
        End If

        ' The one vcedit object is rewritten for each IP and style so that its searchKey yields
        ' that label's key. Entity keys build up in firstdeleteVCET across all IPs, while
        ' seconddeleteVCText is emptied each time. That way each insert point is read only from
        ' that style's block inserts and lands in insertpos(1) to insertpos(4).
        For Each vcipitem In vcthesame.grouplist
            Dim groupIP As vcdataIP = vcipitem
            groupIP.insertpos = New clsXYPoint(4) {}

            For k = 1 To 4
                vcetdetails(k) = zdat.localPlotItems.getstyle(newvcdata(k).stylename)

                vcedit.source = newvcdata(k).source
                vcedit.labelReference = newvcdata(k).referencelabel
                vcedit.VCIPNumber = groupIP.IPNo
                ' Keys are added with Dictionary.Add, so the same key produced twice throws.
                gatherentityKeys(vcetdetails(k), firstdeleteVCET, vcedit)
                seconddeleteVCText = New Dictionary(Of String, clsAutocadARDApplication) 'make sure we empty.... 
                gatherBlockInserts(vcetdetails(k), seconddeleteVCText, vcedit)
                groupIP.insertpos(k) = acadEnt.getvcprofiledetailsinsertpoint(seconddeleteVCText)

            Next
            'do deletes 
            'if we have an edited val.... then we just manually delete. 
            If edits IsNot Nothing Then
                ' Stored manual edits for every gathered key are removed, so the re-plot starts
                ' from default label positions.
                For Each item In firstdeleteVCET
                    edits.deletekey(item.Key)
                Next
            End If
        Next


        Dim tempplot As New clsProfileInsert
        tempplot.roadID = vcedit.roadNumber
        tempplot.profileID = vcedit.profileNumber
        tempplot.pageNumber = vcedit.pageNumber

        ' The profile's own insert on the page is found through its road, profile and page key.
        ' Its y value lifts the stored top-line position to where the profile actually sits.
        Dim searchkeys As New Dictionary(Of String, clsAutocadARDApplication)
        searchkeys.Add(tempplot.makeString, Nothing)
        Dim refposofprofileonpage As clsXYPoint = acadEnt.getvcprofiledetailsinsertpoint(searchkeys)

        ' Entities are deleted only after all insert points have been read, because those points
        ' come from the existing drawn entities.
        acadEnt.deleteKey(firstdeleteVCET)

        Dim plotclass As New clsfrmXsectGeneric50
        Dim plotlist As New clsMultiPlottingInputData(2, roadname)
        plotlist.read("")   'empty string - so code does not read anything 
        ' The plot definition is looked up by the group ID from the xdata and must be of the
        ' generic-50 type for the VC re-plot.
        Dim plotitem = plotlist.returnDrawingID(vcedit.groupID)
        If plotitem Is Nothing Then Exit Sub  'something went wrong
        If plotitem.FID = "sectionplotGeneric50" = False Then Exit Sub
        plotclass = TryCast(plotitem, clsfrmXsectGeneric50)
        plotclass.labelscache = acadEnt
        plotclass.localSettings = New clsXsectLocal2("")
        ' Only the range and page fields the VC detail plot needs are filled in from the stored
        ' profile range.
        With plotclass.localSettings
            .datumlevelWorld = plotaproile.datumlevelWorld
            .positionOfTopLine = plotaproile.positionOfTopLine + refposofprofileonpage.y
            .pageNum = vcedit.pageNumber
            .profileNumber = vcedit.profileNumber
            .roadPlotID = vcedit.roadNumber
            .xleftDrawLines = New clsPlottedPoint
            .xleftDrawLines.world = plotaproile.startCh
            .xrightdrawlines = New clsPlottedPoint
            .xrightdrawlines.world = plotaproile.endCh
            .xoffset = plotaproile.xoffset 'not sure where this is needed.
        End With
        plotclass.globalSettings = New clsXsectGlobals1
        plotclass.globalSettings.scalex = section.scales.xscale
        plotclass.globalSettings.scaley = section.scales.yscale
        plotclass.profileChainageOffset = plotaproile.startCh
        Dim setupvcs As New clsfrmxsectVCDetails
        Dim startvcplot As New List(Of clsMyObjectCollection)
        Dim endVCPLot As New List(Of clsMyObjectCollection)
        Dim vcDetailsPlot As New List(Of clsMyObjectCollection)
        Dim thisplot As New List(Of clsMyObjectCollection)
        Dim commonVCEnd As New List(Of clsMyObjectCollection)
        Dim moresettings As New RoadsDrainsCommunicator.clsPlotSettings99
        moresettings.roadID = vcedit.roadNumber
        moresettings.profileID = vcedit.profileNumber
        With setupvcs
            .vcstyleIP = Nothing
            .vcstyleLow = Nothing
            .vcstyleHigh = Nothing
            .startvcStyle = zdat.localPlotItems.getstyle(newvcdata(1).stylename)
            .endvcStyle = zdat.localPlotItems.getstyle(newvcdata(2).stylename)
            .commonVCStyles = zdat.localPlotItems.getstyle(newvcdata(3).stylename)
            .detailsvcStyle = zdat.localPlotItems.getstyle(newvcdata(4).stylename)

            .startVCplot = startvcplot
            .endVCPlot = endVCPLot
            .vcDetailsPlot = vcDetailsPlot
            .thisPlot = thisplot
            .commonVCEnd = commonVCEnd
            .vcplotting = vcs
            .moresettings = moresettings
            .lineID = vcedit.groupID

        End With

        'set flipflag root thru
        For Each item1 In vcthesame.grouplist
            Dim flip As New clsfrmxsectDetailsFlipped
            flip.profileID = vcedit.profileNumber
            flip.roadID = vcedit.roadNumber
            flip.vcIPNo = item1.IPNo
            flip.flipFlag = 1
            Dim searchstring As String = flip.makestring
            'go add to zdat.storededit stuff 
            Dim retdata As String = edits.returnData(searchstring)
            If retdata = "" Then
                'add base data and then carry on
                If isReset Then
                    flip.flipFlag = 0
                End If
                edits.addData(searchstring, flip.dataToString)
            Else
                flip.breakDataString(retdata)
                If isReset Then
                    flip.flipFlag = 0
                Else
                    'flip the flag round.
                    flip.flipflip()
                End If
                edits.addData(searchstring, flip.dataToString)

            End If
        Next

        ' Flip flags are saved before the re-plot runs.
        zdat.storedEditStuff.saveData()
        ' Each curve in the group is plotted into the shared setupvcs lists, and an exception on
        ' one curve is logged without stopping the others. drawVCDetails then draws everything
        ' that was collected.
        For Each item In vcthesame.grouplist
            setupvcs.t = item
            moresettings.vcIPNo = item.IPNo  'default to vcs at first chainage
            Try
                plotclass.plotvcdetails(setupvcs, False, False)
            Catch ex As Exception
                debugPrintException(ex)
            End Try

        Next

        plotclass.drawVCDetails(plotaproile.xoffset)
    End Sub
    ''' <summary>
    ''' Adds a delete key for each ID of the style except the first, since the loop starts at index
    ''' 1. The shared vcedit's style fields and textID are overwritten on each pass.
    ''' </summary>
    Public Sub gatherentityKeys(plotstyle As clsPlotDrawAllItems, deletestuff As Dictionary(Of String, clsAutocadARDApplication), vcedit As clsVcDetailsFromXData)
        If plotstyle Is Nothing Then Exit Sub
        Dim IDS As List(Of Integer) = plotstyle.returnIDS
        For i = 1 To IDS.Count - 1
            vcedit.plotStyle = plotstyle.comboName
            vcedit.plotStyleID = plotstyle.internalID
            vcedit.textID = IDS.Item(i)
            Dim st As String = vcedit.searchKey
            deletestuff.Add(st, Nothing)
        Next
    End Sub
    ''' <summary>
    ''' Unlike gatherentityKeys, this includes every attached block ID, starting from index 0.
    ''' </summary>
    Public Sub gatherBlockInserts(plotstyle As clsPlotDrawAllItems, insertstuff As Dictionary(Of String, clsAutocadARDApplication), vcedit As clsVcDetailsFromXData)
        If plotstyle Is Nothing Then Exit Sub
        Dim IDS As List(Of Integer) = plotstyle.returnAttachBlockID
        For i = 0 To IDS.Count - 1
            vcedit.plotStyle = plotstyle.comboName
            vcedit.plotStyleID = plotstyle.internalID
            vcedit.textID = IDS.Item(i)
            Dim st As String = vcedit.searchKey
            insertstuff.Add(st, Nothing)
        Next
    End Sub
    ''' <summary>
    ''' Turns the text a quarter turn from the bearing, in a direction set by the sign of the
    ''' offset. For example, bearing π/2 with offset 3 gives 0, and with offset -3 gives π; a zero
    ''' offset takes the second branch.
    ''' </summary>
    Public Function textangleRandomOffsets(offset As Double, bearing As Double) As Double
        If offset > 0 Then
            Return bearing - Math.PI / 2 'so that numbers are the correct way up
        Else
            Return bearing + Math.PI / 2
        End If
    End Function
    ''' <summary>
    ''' Adds exactly one text entry to the position: the looked-up code label when the code exists
    ''' and its Plot flag is "1", and otherwise an empty line-only entry.
    ''' </summary>
    Public Sub createCodeEntry(sectionoffsetposition As Integer, settings As clsOffsetPlotTransfer, dataItem As clsfrmprofilePlotChainagePosition, chainage As Double, codelookup As clsMXCodePair1)
        Dim st As String
        Dim usefulData As Boolean = False
        If sectionoffsetposition > 0 Then
            If yesToZeroOne(settings.asection.xsectCLS(sectionoffsetposition).Plot) = "1" Then usefulData = True
        End If

        If usefulData Then
            dataItem.plotmode = whatToPlot.plotlinetextnormal
            Dim searchstring As String = settings.codeLookUp.lookupitem(chainage, settings.asection.xsectCLS(sectionoffsetposition).desLabelQZ)
            st = settings.txtSTextPrefix & searchstring & settings.txtSTextSuffix
            st = removeUnder(st)
            Dim entrylinetext As New clsTextAndSet(st, "T", "S")
            dataItem.toplot.Add(entrylinetext)
        Else
            dataItem.plotmode = whatToPlot.plotlineonly
            st = ""
            Dim entrylinetext As New clsTextAndSet(st, "T", "S")
            dataItem.toplot.Add(entrylinetext)
        End If
    End Sub
    ''' <summary>
    ''' Appends eleven entries in a fixed order, each with a field name and a type: "D" for numeric
    ''' and "S" for string. Band styles refer to these fields by name, so the names and their order
    ''' must stay as they are. The last entry is a blank.
    ''' </summary>
    Public Sub addbanddata(toplot As List(Of clsTextAndSet), tagdata As clsTagsIntersection)
        Dim itemData As clsTextAndSet
        itemData = New clsTextAndSet(tagdata.chainage, "plotlayAlignCh-1", "D")
        toplot.Add(itemData)
        itemData = New clsTextAndSet(tagdata.offset, "plotlayOffset-2", "D")
        toplot.Add(itemData)
        itemData = New clsTextAndSet(tagdata.level, "plotlayLevel-3", "D")
        toplot.Add(itemData)
        itemData = New clsTextAndSet(tagdata.xint, "plotlayX-4", "D")
        toplot.Add(itemData)
        itemData = New clsTextAndSet(tagdata.yint, "plotlayY-5", "D")
        toplot.Add(itemData)
        itemData = New clsTextAndSet(tagdata.tagclass.tagText, "plotlayTagName-6", "S")
        toplot.Add(itemData)
        itemData = New clsTextAndSet(tagdata.alignmentname, "plotlayAlignName-7", "S")
        toplot.Add(itemData)
        itemData = New clsTextAndSet(tagdata.tagclass.layer, "plotlayLayerName-8", "S")
        toplot.Add(itemData)
        itemData = New clsTextAndSet(tagdata.tagclass.objectType, "plotlayENtityName-9", "S")
        toplot.Add(itemData)
        itemData = New clsTextAndSet(tagdata.htDiff, "plotlayHtDiff-10", "D")
        toplot.Add(itemData)
        itemData = New clsTextAndSet("", "plBlank", "S")
        toplot.Add(itemData)
    End Sub
    ''' <summary>
    ''' Each side is put into ascending offset order, then left points are added before right points
    ''' into one new section.
    ''' </summary>
    Public Function combinelists(leftside As List(Of sectionTYPEQZ), rightside As List(Of sectionTYPEQZ)) As clsSection1
        fixup(leftside)
        fixup(rightside)
        Dim result As New clsSection1
        For Each item In leftside
            result.addPoint(item)
        Next
        For Each item In rightside
            result.addPoint(item)
        Next
        Return result
    End Function
    ''' <summary>
    ''' Only the first and last offsets are compared. A list is reversed when the first is not less
    ''' than the last: -1, -5, -10 becomes -10, -5, -1, while -10, -5, -1 is left unchanged.
    ''' </summary>
    Public Sub fixup(alist As List(Of sectionTYPEQZ))
        If alist.Count <= 1 Then Exit Sub
        If alist.Item(0).offsetQZ < alist.Item(alist.Count - 1).offsetQZ Then Exit Sub
        alist.Reverse()
    End Sub

    ''' <summary>
    ''' Creates the stacked surface on first use, so callers can use zdat.MegaSurface without a null
    ''' check.
    ''' </summary>
    Public Sub checkIfMegaSurfaceIsNothing()
        If zdat.MegaSurface Is Nothing Then zdat.MegaSurface = New clsStackSurface2
    End Sub
    ''' <summary>
    ''' The lookup key is built by a throwaway instance, so it matches the format used when the
    ''' bucket data was stored.
    ''' </summary>
    Public Function bucketfindRoadData(roadname As String) As clsProfileRoadDataVC
        Dim tempclass As New clsProfileRoadDataVC
        tempclass.roadname = roadname
        Dim searchname As String = tempclass.returnKey
        If zdat.bucketData.ContainsKey(searchname) Then
            Return zdat.bucketData(searchname)
        Else
            Return Nothing
        End If
    End Function
    ''' <summary>
    ''' Looks for "A" in the text after the last dash; with Option Compare Text the test is
    ''' case-insensitive.
    ''' </summary>
    Public Function GUIDisAlignment(guid As String) As Boolean
        If isGUID(guid) = False Then Return False
        'does it have an A next to it 
        Dim splits() As String = Split(guid, "-")
        Dim lastblock As Integer = UBound(splits)
        If InStr(splits(lastblock), "A") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
    ''' <summary>
    ''' Works like GUIDisAlignment but tests the last block for "G", again case-insensitively.
    ''' </summary>
    Public Function GUIDisGrading(guid As String) As Boolean
        If isGUID(guid) = False Then Return False
        'does it have a G next to it 
        Dim splits() As String = Split(guid, "-")
        Dim lastblock As Integer = UBound(splits)
        If InStr(splits(lastblock), "G") > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Returns the .chmanage file names, without extensions, from the road folder or from the
    ''' shared "Generic" folder. Files from the alignment's GUID folder are first copied in when
    ''' absent, and a standard list is created when the folder is empty. Errors while copying or
    ''' listing are ignored, so the result may be partial or empty.
    ''' </summary>
    Public Function returnChainageListNames(roadname As String, isGlobal As Boolean, isAlignment As Boolean) As List(Of String)
        Dim path As String
        If isGlobal Then
            roadname = "Generic"
            ' For the global case the road name is replaced, so all global lists share one folder.
            path = pbFixed(zdat.filePaths.commonFolder) & "roads\" & roadname
        Else
            path = pbFixed(zdat.filePaths.datafolder) & "roads\" & roadname
            path = pbFixed(path)
            If isAlignment = False Then
                Dim num As Integer = myalign.findAlignment(roadname)
                ' Only an alignment found by name (num > 0) and not flagged by isc3d has its
                ' GUID-folder lists copied across; files already present are not overwritten.
                If num > 0 Then
                    If myalign.isc3d(num) = False Then
                        Dim guid As String = myalign.returnGUID(num)
                        Dim gridpath As String = pbFixed(zdat.filePaths.datafolder) & "roads\" & guid
                        gridpath = pbFixed(gridpath)
                        Try
                            Dim files As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(gridpath, FileIO.SearchOption.SearchTopLevelOnly, "*.chmanage")
                            For Each item In files
                                Dim justfile, justExtension, fileonly As String
                                breakFileName(item, justfile, fileonly, justExtension)
                                Dim check As String = path & fileonly & ".chmanage"
                                If PBFileExists(check) Then
                                    'do nothing
                                Else
                                    My.Computer.FileSystem.CopyFile(item, check, True)
                                End If
                            Next
                        Catch ex As Exception
                            'do nothing 
                        End Try


                    End If
                End If
            End If
        End If
        ' The folder is created first so GetFiles has a directory to read, even for a new road.
        My.Computer.FileSystem.CreateDirectory(path)
        Dim result As New List(Of String)
        Try
            Dim files As ReadOnlyCollection(Of String) = My.Computer.FileSystem.GetFiles(path, FileIO.SearchOption.SearchTopLevelOnly, "*.chmanage")
            'get files
            'parse file
            Dim justfile, justExtension, fileonly As String
            For Each infile In files
                breakFileName(infile, justfile, fileonly, justExtension)
                result.Add(fileonly)
            Next
            ' An empty folder is seeded with one standard list and then read again, so callers
            ' normally get at least one name.
            If result.Count = 0 Then
                If isGlobal Then
                    'new code to allow between roadsdrainscommunicator and here.

                    Dim filepath As String = pbFixed(path) & "Standard.chmanage"
                    Dim clist As New clsChainageKeyList1("Standard", filepath, Nothing, "", Nothing, isGlobal)
                    clist.save("")
                    clist = Nothing
                Else
                    createstandardchainageList(roadname)
                End If

                files = My.Computer.FileSystem.GetFiles(path, FileIO.SearchOption.SearchTopLevelOnly, "*.chmanage")
                For Each infile In files
                    breakFileName(infile, justfile, fileonly, justExtension)
                    result.Add(fileonly)
                Next
            End If
        Catch ex As Exception
        End Try
        ' Names are sorted with the default string comparer before being returned.
        result.Sort()
        Return result 'just a list 
    End Function



End Module

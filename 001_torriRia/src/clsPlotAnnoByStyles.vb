Option Compare Text

Imports System.Text

''' <summary>
''' Builds the plot variables for alignment labels from the chainage ranges and label styles on the
''' entry form. It also supplies the partial cache key used when plotted labels are looked up or
''' deleted.
''' </summary>
Public Class clsPlotAnnoByStyles
    Implements IPartialKey
    Dim alignmentName As String
    Dim chainageList As New clsAlignAnnoChainageLabelStyle1
    Dim pointStyleList As clsAlignmentPointStyle2
    Dim alNo As Integer
    Dim roadnum As Integer
    Dim allGroups As List(Of clsChainageKeyList1)
    Dim vc As clsVCCopy
    Dim super As List(Of Double)
    Dim otherChLists As RoadsDrainsCommunicator.clsChainageLists
    Dim chainagesToUse As List(Of clsCHMSection2)
    Dim scaling As clsLabelsCanoScale
    Dim alignID As Integer

    Public callingObjectClass As clsObjectALignments6
    Public ALIGNlABELeNTRY As DATfrmAlignAnnoChainagesRange
    Public anAlign As clsMyAlignment

    ''' <summary>
    ''' Returns one clsObjectPlotVariables per chainage whose point code matches a row of its
    ''' range's label style. A delete call returns an empty list once the ranges are rebuilt. A
    ''' non-Nothing singleItem returns only that item at its recomputed location.
    ''' </summary>
    Public Function applyAnnotations(ByVal defaultChainageList As String, ByVal defaultPointvsStyleList As String, ByVal applyoverride As String, ByVal vp As List(Of clsARDViewport), ByVal resetEdits As Boolean, ByVal singleItem As clsAlignmentAnnotationPlot, ByVal ALIGNGUIDID As Integer, ByVal ERRORLIST As List(Of String), ByVal delete As Boolean) As List(Of clsObjectPlotVariables)
        Dim PointsAtLocations As List(Of String) = New List(Of String)
        Dim keytoUse As New clsScaffoldforObjects
        keytoUse.initialise(vp)
        keytoUse.partialKeyClass = Me

        ' Rebuilt from the form grid on every call, so ranges from an earlier call never carry
        ' over.
        chainageList = New clsAlignAnnoChainageLabelStyle1
        chainageList.alignmentName = alignmentName
        With ALIGNlABELeNTRY
            For Each r As DATfrmAlignAnnoChainagesFLEXRange In .gridVar
                Dim newItem As New clsAlignAnnoChainageLabelStyle0
                newItem.startCh = r.txtFlexStart.Value
                newItem.endCh = r.txtFlexEnd.Value
                newItem.setCHList(r.cboFlexChainageFile.text, .cboStationList.text, "")
                newItem.setlabelStyle(r.cboFlexLabelSet.text, .cboLabelSet.text, callingObjectClass.cboPointvsStyleList.text)
                newItem.rangeinternalID = Val(r.txtInternalID.text)
                chainageList.annoList.Add(newItem)
            Next
        End With
        Dim searchkey As New clsDataHolder
        searchkey.doubles.Add(0)
        searchkey.integers.Add(0)
        searchkey.integers.Add(0)

        ' Nothing is looked up or plotted for a delete call; labels are removed through delete().
        If delete Then
            Dim returnlistEMPTY As New List(Of clsObjectPlotVariables)
            Return returnlistEMPTY
        End If
        pointStyleList = zdat.alignAnnoStylesLocal
        Dim oldD As clsALLData
        oldD = returnCurrentDrawing()
        Dim objlist As List(Of clsMyObjectCollection) = New List(Of clsMyObjectCollection)
        Dim plotSettings As New RoadsDrainsCommunicator.clsPlotSettings99
        Dim VPLAYERS As New Dictionary(Of String, clsAutocadARDApplication)

        '   define range for top and bottom of alignment based on user input
        '   plot and then process each label type for the correct chainages
        'probably will need to show all possible labels with topup for full set of chainages
        '   having created the label list this shouldn't need to be too complicated

        '   create new list to separate each range created with attributes.  the range will contain top, bottom and pointer to datafile
        '   and label style.
        '   one list to read with chainages and other details for point to search for and each chainage there is a link back to label style for description

        '   if override is 1 then delete contents of range list after setting the new item
        Dim singleoveride As Boolean = False

        ' With applyoverride "1" the per-row ranges are kept unless the grid had none. Any other
        ' value always discards them in favour of a single range.
        If applyoverride = "1" Then
            If chainageList.annoList.Count = 0 Then singleoveride = True
        Else
            singleoveride = True
        End If

        If singleoveride Then
            chainageList.annoList.Clear()
            Dim A As New clsAlignAnnoChainageLabelStyle0
            A.setCHList("", ALIGNlABELeNTRY.cboStationList.text, "")
            ' Bounds of plus and minus 1E30 take in every chainage, so this one range covers the
            ' whole alignment.
            A.startCh = -1.0E+30
            A.endCh = 1.0E+30
            A.rangeinternalID = callingObjectClass.itemIDIOBJ
            A.setlabelStyle(ALIGNlABELeNTRY.cboLabelSet.text, "", callingObjectClass.cboPointvsStyleList.text)
            chainageList.annoList.Add(A)
        End If

        '   now look for new items to process and plot list of points

        PointsAtLocations.Add("setting values")


        PointsAtLocations.Add("")

        For Each r As clsAlignAnnoChainageLabelStyle0 In chainageList.annoList
            PointsAtLocations.Add(r.startCh & "  " & r.endCh & "  " & r.chainageFile & "  " & r.annoAlignLabelStyle)
        Next

        Debug.Print(ALIGNGUIDID)

        PointsAtLocations.Add("")

        scaling = callingObjectClass.scaling
        Dim dScale As Double = scaling.returnScale
        Dim changed As Boolean = True

        changed = True
        Dim d1 As Double
        Dim yy As Double
        Dim bearing As Double
        ' Re-plot of one label: only position and bearing are recomputed from its chainage. The
        ' one-item result is stored on the parent's onelabelsList, which tempRedraw reads.
        If singleItem Is Nothing = False Then
            '   single item re-plot routine
            Dim retList As New List(Of clsObjectPlotVariables)
            d1 = singleItem.chainage
            anAlign.pointLocation(d1, 0, yy, d1, bearing)
            With singleItem
                .x = yy
                .y = d1
                .bearing = bearing
            End With
            '   need to create an object as this code needs to do all points related to all styles  Think each new object will need to set a range
            Dim newob As New clsObjectPlotVariables
            retList.Add(newob)
            With newob
                .x1 = yy
                .y1 = d1
                .rotate = bearing
            End With
            singleItem.parent.onelabelsList = retList
            Return retList
        End If
        PointsAtLocations.Add("plotting")

        Dim returnlist As New List(Of clsObjectPlotVariables)

        For Each r As clsAlignAnnoChainageLabelStyle0 In chainageList.annoList
            '   locate list of chainages needed
            Dim groupname As String = r.chainageFile
            ' A blank chainage file or label style in a range falls back to the defaults passed
            ' in.
            If Trim(groupname) = "" Then groupname = defaultChainageList
            Dim labelstyleName As String = r.annoAlignLabelStyle
            If Trim(labelstyleName) = "" Then labelstyleName = defaultPointvsStyleList

            PointsAtLocations.Add("Range item  " & r.startCh & "  " & r.endCh & "  " & groupname & "  " & labelstyleName)

            Dim plotList As DATfrmAlignTextSettings = oldD.HOLDtestfrmAlignTextSettings.returnItem(labelstyleName)
            ' An unknown label style ends the whole run at this range, and later ranges are not
            ' processed.
            If plotList Is Nothing Then
                Return returnlist
            End If
            ' Groups are cached by name, so each .chmanage file is read once per instance.
            Dim aGroup As clsChainageKeyList1 = createChainageGroupList(groupname)
            '   locate list of chainages for group
            chainagesToUse = aGroup.returnChainages(True)

            ' Cleared per range so that within it each chainage gets one label only, from the
            ' first style row whose point code it matches.
            For Each ch In chainagesToUse
                ch.plottedAlready = False
            Next

            '    locate list of plotItems to use from projectlist for each item
            For Each poStyle As DATfrmAlignTextSettingsFlex In plotList.gridVar
                ' A blank style in the row falls back to the label set's default label.
                Dim lablestyle As String = plotList.cboDefaultLabel.text
                If Trim(poStyle.cboStyle.text) <> "" Then
                    lablestyle = poStyle.cboStyle.text
                End If
                Dim alignPlotItems As clsPlotDrawAllItems
                alignPlotItems = zdat.localPlotItems.getstyle(lablestyle)
                PointsAtLocations.Add("Anno label set " & lablestyle & " Geom label " & poStyle.cboPoint.text)
                ' A style name not found in the plot items skips that row without error.
                If alignPlotItems Is Nothing = False Then
                    '   now have the alignment plot item
                    '   find chainages to use for the data file with ultimately change in direction code
                    '   has to be selected too.
                    For Each p In chainagesToUse
                        ' Range ends are compared with a 0.001 tolerance.
                        If inBetweenWithTolerance(p.chainage, r.startCh, r.endCh, 0.001) Then
                            If p.plottedAlready Then Continue For
                            If p.groupTypeContains(poStyle.cboPoint.text) Then
                                ' now have chainages for the datafile
                                ' add these to the lists.  Ultimately may need the list to also need range information as well as existance of each item.
                                PointsAtLocations.Add("adding chainage " & p.chainage & "  " & poStyle.cboPoint.text & "  " & poStyle.txtGeomText.text)

                                ' Marked before the label is built so later style rows in this
                                ' range skip this chainage.
                                p.plottedAlready = True
                                Dim newP As New clsAlignmentAnnotationPlot

                                Dim x, y, startBear As Double

                                anAlign.pointLocation(p.chainage, 0, x, y, startBear)

                                With newP
                                    .plotStyle = New clsPlotDrawAllItems
                                    .chainage = p.chainage
                                    .x = x
                                    .y = y
                                    .bearing = startBear
                                    .labelType = poStyle.cboPoint.text
                                    .plotStyle = alignPlotItems
                                    .rangeID = r.rangeinternalID
                                    .geomText = poStyle.txtGeomText.text
                                    ' roadnum is 0 when the constructor found no road, leaving
                                    ' roadCLLevel at 0.
                                    If roadnum > 0 Then
                                        .roadCLLevel = roadBridge.returnRoadVCLevel(roadnum, p.chainage)
                                    End If
                                    ' Called only after every field is set, since it copies them
                                    ' into the style's plot variables that plotVar is read from
                                    ' below.
                                    .fillStyleWithItems()
                                End With
                                Dim thisOB As New clsObjectPlotVariables
                                '   at this point we need to set the attributes of the table line
                                Dim sss As New clsDictDataAlignmentLabel6
                                ' delete() finds labels by the plan-list item and road IDs set
                                ' here, so these must match the values passed there.
                                With sss
                                    .xxxObjectPlanListID8 = callingObjectClass.itemIDIOBJ
                                    .xxxRoadID7 = ALIGNGUIDID
                                    .chainage15 = p.chainage
                                    .code16 = poStyle.cboPoint.text
                                    .xxxRangeID = r.rangeinternalID
                                    .xxxPlotStyleID12 = alignPlotItems.internalID
                                End With
                                With thisOB
                                    .scale = dScale
                                    .x1 = x
                                    .y1 = y
                                    .rotate = startBear
                                    .labelStyle = alignPlotItems
                                    .plotVar = newP.plotStyle.plotVar
                                    .dictDraw = sss
                                End With
                                returnlist.Add(thisOB)
                            End If
                        End If
                    Next
                End If
            Next

            '   get list of chainages which need to be plotted.
            '   may need the full list of chainages including ultimately leader for any note or just plain point
            '   use the group chainage list and loop through  for each with item selected
            '   tolerance has to be implemented in the compare routine.


        Next
        Return returnlist
    End Function
    ''' <summary>
    ''' For each viewport, removes cached labels whose label ID is "ID-16" and plan object type is
    ''' 6, and whose plan-list item and road ID match this item and alignment.
    ''' </summary>
    Public Sub delete(ByVal vp As List(Of clsARDViewport), ByVal alignGUIDID As Integer, ByVal objBucketID As Integer)
        Dim PointsAtLocations As List(Of String)
        Dim searchkey As New clsDataHolder
        searchkey.doubles.Add(0)
        searchkey.integers.Add(0)
        searchkey.integers.Add(0)
        ' Slot 0 holds the alignment ID and slot 1 the object bucket ID; PartialKey reads them in
        ' this order.
        searchkey.integers(0) = alignGUIDID
        searchkey.integers(1) = objBucketID
        Dim keytoUse As New clsScaffoldforObjects
        keytoUse.initialise(vp)
        keytoUse.partialKeyClass = Me
        Dim usedAlready As String
        For Each v In vp
            PointsAtLocations = New List(Of String)
            '   create a key for the item to find

            '   create a list ID for the alignment_roadid
            Dim cii As clsDictionaryDraw = callingObjectClass.createLabelPlanObjectKey(Nothing, alignGUIDID, 0, 0, 0, v)
            '   now need to create a 'match and delete' class for undeleteing the chainages
            ' conditions to match on - dataDictid and type of 6

            Dim newMatchList As New clsMatchDelete1
            '   searchkey.integers(0) and searchkey.integers(1) are alignguidid and the alignable obejct ID
            '   we should use these to match in the cache as they should be unique
            newMatchList.addDeletes(New clsMatchDelete0("_labelID1", "ID-16"))
            newMatchList.addDeletes(New clsMatchDelete0("_planObjectType4", 6))
            newMatchList.addDeletes(New clsMatchDelete0("_ObjectPlanListID8", callingObjectClass.itemIDIOBJ))
            newMatchList.addDeletes(New clsMatchDelete0("_RoadID7", alignGUIDID))
            newMatchList.findNames()
            keytoUse.setupvp(v, "agag", searchkey)
            '   should all be deleted
            keytoUse.usedAlready = keytoUse.thecache.matchKey(newMatchList)
            keytoUse.thecache.deleteKey(keytoUse.usedAlready)

        Next

        ' The drawing is refreshed once, after all viewports are processed.
        Call clsACW.SetUpdateFlag()
        Call clsACW.updateDrawing()

    End Sub
    ''' <summary>
    ''' Writes one old layer name per line to ObjectPlans\&lt;itemIDIOBJ&gt;_&lt;guid&gt; under the
    ''' data folder, with no extension, replacing any earlier file. Item 12 with guid "abc" gives
    ''' "12_abc".
    ''' </summary>
    Public Sub saveVPLayers(ByVal guid As String, ByVal layers As List(Of clsMatchedStrings), ByVal itemIDIOBJ As Integer)
        Dim sb As String
        sb = pbFixed(zdat.filePaths.datafolder) & "ObjectPlans\"
        sb = sb & itemIDIOBJ.ToString & "_" & guid

        Dim s As New List(Of String)
        For Each l In layers
            s.Add(l.oldName)
        Next
        System.IO.File.WriteAllLines(sb, s.ToArray)
    End Sub
    Public Function readVPLayers(ByVal guid As String, ByVal itemIDIOBJ As Integer) As List(Of String)
        Dim sb As String
        sb = pbFixed(zdat.filePaths.datafolder) & "ObjectPlans\"
        sb = sb & itemIDIOBJ.ToString & "_" & guid

        ' A missing file gives an empty list rather than Nothing.
        If PBFileExists(sb) = False Then Return New List(Of String)
        Dim s() As String
        s = System.IO.File.ReadAllLines(sb)
        Dim thislist As New List(Of String)
        thislist.AddRange(s)
        Return thislist
    End Function

    '   we need partial key, alignment GUID, plot Style, chainage for object _
    '   use a string builder.
    Public Function plotKey(ByVal lineID As Integer, ByVal plotStyleID As Integer, ByVal chainage As Double) As String
        ' Key layout is alignID^lineID^plotStyleID^chainage followed by five empty fields. The
        ' chainage goes through fPbFormat(chainage, 10, 3) and is trimmed. alignID is 0 when the
        ' constructor ran as a delete run.
        Dim sb As New StringBuilder
        sb.Append(alignID)
        sb.Append("^")
        sb.Append(lineID)
        sb.Append("^")
        sb.Append(plotStyleID)
        sb.Append("^")
        sb.Append(Trim(myUtility.fPbFormat(chainage, 10, 3)))
        sb.Append("^")
        sb.Append("^")
        sb.Append("^")
        sb.Append("^")
        sb.Append("^")


        Return sb.ToString
    End Function
    ''' <summary>
    ''' Resolves the alignment by GUID or by name, the road number used for centre-line levels, and
    ''' the saved label scale. A delete run stops before the plotting ID is looked up.
    ''' </summary>
    Public Sub New(ByVal dAlignment As String, ByVal deleterun As Boolean)
        alignmentName = dAlignment
        allGroups = New List(Of clsChainageKeyList1)

        If isGUID(alignmentName) Then
            alNo = myalign.findalignbyGUID(alignmentName)
        Else
            alNo = myalign.findAlignment(alignmentName)
        End If

        ' This fixed alignment name is never looked up as a road, and later takes
        ' myalign.annoAlignment.
        If alignmentName = "762CBAC0-3229-49C9-9C48-19D63E5E0696-A" Then
            roadnum = 0
        Else
            ' Any failure in the road lookup leaves roadnum at 0, which turns off road level
            ' lookups when labelling.
            Try
                Dim alname As String = myalign.get_name(alNo)
                alname = roadBridge.nameForGradingGUID(alname)
                roadnum = roadBridge.findRoad(alname)
            Catch ex As Exception
                roadnum = 0
            End Try
        End If
        scaling = New clsLabelsCanoScale
        scaling.readFromDisk(alignmentName)
        If alignmentName = "762CBAC0-3229-49C9-9C48-19D63E5E0696-A" Then
            anAlign = myalign.annoAlignment
        ElseIf isGUID(alignmentName) Then
            Dim id As Integer = myalign.findalignbyGUID(alignmentName)
            ' An ID of 0 or less leaves anAlign as Nothing.
            If id > 0 Then
                anAlign = myalign.GetAlignmentByNo(id)
            End If
        Else
            anAlign = myalign.GetAlignment(alignmentName, True)
        End If
        ' alignID stays 0 on delete runs.
        If deleterun Then Exit Sub
        If anAlign Is Nothing = False Then
            alignID = zdat.plottingIDS.getSectionNumber(anAlign.GUIDAL)
        End If
    End Sub
    ''' <summary>
    ''' Returns the cached group when present. Otherwise it reads
    ''' roads\&lt;alignment&gt;\&lt;group&gt;.chmanage under the data folder and caches the result.
    ''' </summary>
    Public Function createChainageGroupList(ByVal groupName As String) As clsChainageKeyList1
        Dim s As clsChainageKeyList1 = searchgroupname(groupName)
        If s Is Nothing = False Then Return s

        Dim sb As String = pbFixed(zdat.filePaths.datafolder) & "roads\" & alignmentName
        sb = pbFixed(sb)
        ' CreateDirectory does nothing when the folder already exists.
        My.Computer.FileSystem.CreateDirectory(sb)
        '   file name has to build
        Dim filename As String = pbFixed(sb) & groupName & ".chmanage"
        s = New clsChainageKeyList1(groupName, filename, vc, alignmentName, super, False)
        s.read()
        s.otherChLists = otherChLists
        s.createChainageList()
        allGroups.Add(s)
        Return s
    End Function

    Public Function searchgroupname(ByVal groupName As String) As clsChainageKeyList1
        ' Names are trimmed and upper-cased; with Option Compare Text the comparison below also
        ' ignores case.
        groupName = Trim(UCase(groupName))
        For Each l In allGroups
            If l.groupName = groupName Then
                Return l
            End If
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' Called through IPartialKey by the scaffold. data.integers(0) and (1) are the alignment and
    ''' bucket IDs set in delete().
    ''' </summary>
    Public Function PartialKey(vp As clsARDViewport, data As clsDataHolder) As clsDictionaryDraw Implements IPartialKey.PartialKey
        Return callingObjectClass.createLabelPlanObjectKey(Nothing, data.integers(0), data.integers(1), 0, "", vp)
    End Function
End Class

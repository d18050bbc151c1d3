' Collects one drawing's working data: the road list read from the roads folders, the alignment
' label sets and object-plan items kept in Drawing.Data, a GUID-to-name lookup, profile plot
' lines, and the combo-box lists built from all of these. The drawing constructor reads
' Drawing.Data and falls back to the shared AlignAnnoLabelSet.txt when it holds no label sets. It
' then reads the road folders and fills the combos. The global constructor only loads the shared
' label sets. readCommon and writeCommon use the same pipe-separated records. Option Compare Text
' makes every string = and Select Case in the file ignore case.
Option Compare Text
Imports System.Text
Imports System.Windows.Forms

Public Class clsALLData
    ''' <summary>
    ''' Backing value for drawingName. Only the drawing constructor sets it, so the global instance
    ''' leaves it Nothing.
    ''' </summary>
    Private DdrawingName As String
    ''' <summary>
    ''' Keyed by the road's GUID string, except that addTempAlignment can change name.guid on an
    ''' existing entry without changing its key.
    ''' </summary>
    Public roads As Dictionary(Of String, clsDummyRoad)
    Public globals As clsNewGlobals  'holds the labels for each item on one road at the project level
    Public comboDict As clsComboDict
    Public pitRoadOffsets As clsUSPitRoadNamesList
    ''' <summary>
    ''' Keyed by IProfileKey.makestring. addToProfileToDictionary replaces an entry with the same
    ''' key, so each key holds one plot line.
    ''' </summary>
    Public plotData As Dictionary(Of String, clsCSDPlotLine)   'data that holds the profile plotting information
    Public HOLDtestfrmAlignTextSettings As holdfrmAlignTextSettings
    Public objectPlan As clsObjectPlanHolder
    Public objectDataChanged As Boolean   'converted or old data
    Public allRoadsCodeList As String
    ''' <summary>
    ''' Keys are trimmed, upper-case GUIDs, which is the form nameFromGUID looks up. Values say by
    ''' recordType (G, A or R) which name field applies.
    ''' </summary>
    Public alignmentGUIDKeyNameValueList As Dictionary(Of String, clsRoadAlignLookup)
    Public alignmentForChainageLists As clsMyAlignment
    ''' <summary>
    ''' The global constructor sets this True. It then decides whether label-style combos come from
    ''' the global or the local plot items, and whether setUpCombos builds only the reduced set.
    ''' </summary>
    Public useGlobalLocations As Boolean
    Public alignAnnoSetList As Dictionary(Of String, DATfrmAlignAnnoChainagesRange)
    Public alignAnnoBucket As clsObjectALignments6
    Public dataIsCSD2019 As Boolean

    Public zdatNEW As clsDrawingDataHolder
    Public legacyLabelsWarnedAlready As Boolean = False

    Public polylots As clsPolylineLotsSiteCollection3


    Public Sub deleteTempAlignment()
        ' The temporary alignment is removed by its fixed key first. If no entry has that key, the
        ' loop below finds the first road whose user name equals the same text, which covers an
        ' entry stored under another key.
        If roads.ContainsKey("762CBAC0-3229-49C9-9C48-19D63E5E0696-A") = True Then
            roads.Remove("762CBAC0-3229-49C9-9C48-19D63E5E0696-A")
        Else
            Dim rdKey As String = ""
            For Each item In roads
                If item.Value.name.userName = "762CBAC0-3229-49C9-9C48-19D63E5E0696-A" Then
                    rdKey = item.Key
                    Exit For
                End If
            Next item
            If rdKey <> "" Then roads.Remove(rdKey)
        End If
    End Sub

    ''' <summary>
    ''' Returns the input unchanged when it is not a GUID or is not in the lookup. For a found GUID,
    ''' the name field chosen by recordType is returned, and any other record type falls through to
    ''' Nothing. Example: " abc…" is trimmed and upper-cased to "ABC…" before lookup, and an entry
    ''' with recordType "R" gives its roadName.
    ''' </summary>
    Public Function nameFromGUID(ByVal guid As String) As String
        If isGUID(guid) = False Then Return guid
        Dim gd As String = Trim(UCase(guid))
        Dim data As clsRoadAlignLookup
        If alignmentGUIDKeyNameValueList.ContainsKey(gd) = True Then
            data = alignmentGUIDKeyNameValueList(gd)
            Select Case data.recordType
                Case "G"
                    Return data.gradingName
                Case "A"
                    Return data.alignmentName
                Case "R"
                    Return data.roadName
                Case Else
            End Select
        Else
            Return guid
        End If
        Return Nothing
    End Function
    ''' <summary>
    ''' Appends one diagnostic line per lookup entry in the form: key, three spaces, the type's own
    ''' name, the record type, then "GR", "RD" and "AL" each followed by that level's name and GUID.
    ''' </summary>
    Public Sub listAlignKeyDict(ByVal output As List(Of String))
        Dim sbgrade As New StringBuilder
        For Each di As KeyValuePair(Of String, clsRoadAlignLookup) In alignmentGUIDKeyNameValueList
            sbgrade = New StringBuilder
            sbgrade.Append(di.Key & Chr(32) & Chr(32) & Chr(32))
            Select Case di.Value.recordType
                Case "G"
                    sbgrade.Append(di.Value.gradingName)
                Case "R"
                    sbgrade.Append(di.Value.roadName)
                Case "A"
                    sbgrade.Append(di.Value.alignmentName)
            End Select
            sbgrade.Append(Chr(32) & di.Value.recordType)
            sbgrade.Append(Chr(32) & "GR")
            sbgrade.Append(Chr(32) & di.Value.gradingName)
            sbgrade.Append(Chr(32) & di.Value.gradingGUID)
            sbgrade.Append(Chr(32) & "RD")
            sbgrade.Append(Chr(32) & di.Value.roadName)
            sbgrade.Append(Chr(32) & di.Value.roadGUID)
            sbgrade.Append(Chr(32) & "AL")
            sbgrade.Append(Chr(32) & di.Value.alignmentName)
            sbgrade.Append(Chr(32) & di.Value.alignGUID)
            output.Add(sbgrade.ToString)
        Next
    End Sub
    ''' <summary>
    ''' Empties the GUID lookup, then passes the command string "FILLGRADINGDICT" to
    ''' roadBridge.getOldPipeData. Any refill of the lookup comes from that call.
    ''' </summary>
    Public Sub fillGUIDAlignmentDICT()
        alignmentGUIDKeyNameValueList.Clear()
        roadBridge.getOldPipeData("FILLGRADINGDICT", "")
    End Sub

    Public Sub deleteOneItemByNumber(ByVal data As clsDictionaryDraw)
        ' Drawing.Data is rewritten only when the plan reports that the item was deleted.
        If objectPlan.deleteOneItem(data) = True Then writeCommon()
    End Sub


    ''' <summary>
    ''' Linear search that compares trimmed, upper-case name.guid values instead of using the
    ''' dictionary key. It therefore still finds a road whose key differs from its current GUID.
    ''' Returns Nothing when none match.
    ''' </summary>
    Public Function findRoadByGUID(ByVal GUID As String) As clsDummyRoad
        GUID = Trim(UCase(GUID))
        For Each vg As KeyValuePair(Of String, clsDummyRoad) In roads
            If Trim(UCase(vg.Value.name.guid)) = GUID Then Return vg.Value
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' True when some other plan item (a different object, compared by reference) has the same FID
    ''' and the same description, ignoring case and outer spaces. Example: item FID 3 "Slope A" and
    ''' another FID 3 "slope a " give True. The same text under FID 4 gives False.
    ''' </summary>
    Public Function objectPlanDescriptionIsDuplicate(ByVal item As ITreeViewData) As Boolean
        Dim ID As Integer = item.FID
        For Each ek As ITreeViewData In objectPlan.objectPlanList
            If ek.FID = ID Then
                If ek Is item = False Then
                    If Trim(UCase(ek.description)) = Trim(UCase(item.description)) Then Return True
                End If
            End If
        Next
        Return False
    End Function

    Public Sub lookupguid(ByVal gather As List(Of String), ByVal testGUID As String, ByVal itemID As Integer)
        ' Each road appends its own matches to gather, so results accumulate in road order.
        For Each rd As KeyValuePair(Of String, clsDummyRoad) In roads
            rd.Value.lookupguid(gather, testGUID, itemID)
        Next
    End Sub
    Public Sub checkpitoffsets()
        ' Creates and reads the pit-road offsets lazily, on first need. Later calls keep the
        ' loaded list.
        If pitRoadOffsets Is Nothing Then
            pitRoadOffsets = New clsUSPitRoadNamesList
            pitRoadOffsets.read("")
        End If
    End Sub


    ''' <summary>
    ''' Per-drawing setup. Label sets and plan items are read from Drawing.Data before roads are
    ''' read, and combos are built last so they can list the loaded data.
    ''' </summary>
    Public Sub New(ByVal draw As clsDrawingLocation)
        DdrawingName = draw.drawingName
        comboDict = New clsComboDict
        globals = New clsNewGlobals
        ' globals needs its parent link before readBasics runs.
        globals.parentClass = Me
        globals.readBasics("")
        roads = New Dictionary(Of String, clsDummyRoad)
        plotData = New Dictionary(Of String, clsCSDPlotLine)

        HOLDtestfrmAlignTextSettings = New holdfrmAlignTextSettings(Me)
        objectPlan = New clsObjectPlanHolder
        objectPlan.currDWG = Me
        alignmentGUIDKeyNameValueList = New Dictionary(Of String, clsRoadAlignLookup)

        ' readCommon empties the label sets before checking that the file exists, so a missing
        ' Drawing.Data leaves the count at zero and triggers the fallback below.
        readCommon()
        ' With no label sets in the drawing, the shared set, or a new "Standard" set, is loaded
        ' and then saved into Drawing.Data, so the next open finds it there.
        If HOLDtestfrmAlignTextSettings.frmAlignSetDict.Count = 0 Then
            loadGlobalAlignLabelSet()
            writeCommon()
        End If

        alignAnnoSetList = New Dictionary(Of String, DATfrmAlignAnnoChainagesRange)
        readroads()
        setUpCombos()
        polylots = New clsPolylineLotsSiteCollection3

    End Sub

    ''' <summary>
    ''' Project-level instance with no drawing. It sets useGlobalLocations before readglobals so
    ''' loadGlobalAlignLabelSet keeps any new "Standard" set in memory and writes no file.
    ''' </summary>
    Public Sub New(ByVal isglobal As Boolean)
        comboDict = New clsComboDict
        globals = New clsNewGlobals
        globals.parentClass = Me
        roads = New Dictionary(Of String, clsDummyRoad)
        plotData = New Dictionary(Of String, clsCSDPlotLine)

        HOLDtestfrmAlignTextSettings = New holdfrmAlignTextSettings(Me)

        objectPlan = New clsObjectPlanHolder
        objectPlan.currDWG = Me
        alignmentGUIDKeyNameValueList = New Dictionary(Of String, clsRoadAlignLookup)

        useGlobalLocations = True
        readglobals()
    End Sub

    Public Sub readglobals()
        loadGlobalAlignLabelSet()
    End Sub


    Public Sub saveGlobalAlignLabelSet()
        ' Overwrites the shared label-set file with the label-set records only. Plan items are not
        ' written here.
        Dim fname As String = pbFixed(zdat.filePaths.commonFolder) & "AlignAnnoLabelSet.txt"
        Dim outlist As New List(Of String)
        HOLDtestfrmAlignTextSettings.makeString(outlist)
        System.IO.File.WriteAllLines(fname, outlist.ToArray)
    End Sub

    Public Sub loadGlobalAlignLabelSet()
        Dim fname As String = pbFixed(zdat.filePaths.commonFolder) & "AlignAnnoLabelSet.txt"
        ' Starts from a fresh holder, which drops any label sets loaded before.
        HOLDtestfrmAlignTextSettings = New holdfrmAlignTextSettings(Me)
        ' The shared file goes through the full readCommon parser, so any plan-item records it
        ' contains are added to objectPlan as well.
        If PBFileExists(fname) = True Then readCommon(fname)
        ' Guarantees a label set named "Standard" with one grid row whose point and geometry text
        ' are both "T". It is stored under its own GUID text.
        If HOLDtestfrmAlignTextSettings.returnItem("Standard") Is Nothing Then 'create label set
            Dim tx1 As New DATfrmAlignTextSettings
            tx1.cboCurrentItem.text = "Standard"
            Dim grid1 As New DATfrmAlignTextSettingsFlex
            grid1.cboPoint.text = "T"
            grid1.txtGeomText.text = "T"
            tx1.gridVar.Add(grid1)
            HOLDtestfrmAlignTextSettings.frmAlignSetDict.Add(tx1.GUID.text, tx1)
            ' With no file given, writeCommon saves to the drawing's Drawing.Data. The common
            ' AlignAnnoLabelSet.txt is written only by saveGlobalAlignLabelSet. The global instance
            ' has no drawing, so it keeps the new set in memory only.
            If useGlobalLocations = False Then writeCommon()
        End If

    End Sub

    ''' <summary>
    ''' Parses a record file, Drawing.Data by default. Field 0 of each "|"-separated line is the
    ''' record ID. A missing file returns quietly after clearing the label sets. Only the label sets
    ''' are cleared here; existing objectPlan items stay.
    ''' </summary>
    Public Sub readCommon(Optional ByVal specFile As String = "")
        clearLists()
        Dim FILEname As String
        If Trim(specFile) <> "" Then
            FILEname = specFile
        Else
            FILEname = dataFileName()                             'build the file name
        End If
        If PBFileExists(FILEname) = False Then Exit Sub
        Dim recordID As DataID
        Dim data() As String = System.IO.File.ReadAllLines(FILEname)
        Dim objectItem As ITreeViewData = Nothing
        Dim outlist As New List(Of String)
        outlist.Add("Unable to read item in clsAllData readCommon")
        For Each line In data
            ' Blank lines are skipped.
            If Trim(line) = "" Then
            Else
                Dim bits() As String = Split(line, "|")
                ' Val reads the leading number and gives 0 for text, so a line with no numeric ID
                ' falls to Case Else.
                recordID = CInt(Val(bits(0)))
                Select Case recordID
                    ' Restores the plan's item counter, which writeCommon saves ahead of the plan
                    ' items.
                    Case DataID.objectPlanCounter3062
                        objectPlan.planItemCounter = CInt(Val(bits(1)))

                    ' Each label set and each of its grid rows go to the same holder, which sorts
                    ' them by the record content.
                    Case DataID.DATfrmAlignTextSettings3028
                        HOLDtestfrmAlignTextSettings.breakString(bits)
                    Case DataID.DATfrmAlignTextSettingsFLEX3029
                        HOLDtestfrmAlignTextSettings.breakString(bits)

                    ' Header records create a new plan item through the factory, parse the whole
                    ' line and add it to the plan. The FLEX records that follow add grid rows to
                    ' that latest item, so each item's rows must come after its header and before
                    ' the next header.
                    Case DataID.DATfrmRandomOffsetsOBJECTCSD3058
                        objectItem = csd2018ClassFactories.objectPlanClassFactoryDATA(recordID)
                        objectItem.breakString(line)
                        objectPlan.addItem(objectItem)
                    Case DataID.DATfrmRandomOffsetsOBJECTCSDFLEX3059
                        objectItem.breakGrid(bits)
                    Case DataID.DATfrmObjectRoadPlotCSD3056
                        objectItem = csd2018ClassFactories.objectPlanClassFactoryDATA(recordID)
                        objectItem.breakString(line)
                        objectPlan.addItem(objectItem)
                    Case DataID.DATfrmObjectRoadPlotCSDFLEX3057
                        objectItem.breakGrid(bits)
                    Case DataID.DATfrmObjectSlopes3054
                        objectItem = csd2018ClassFactories.objectPlanClassFactoryDATA(recordID)
                        objectItem.breakString(line)
                        objectPlan.addItem(objectItem)
                    Case DataID.DATfrmObjectSlopesFLEX3055
                        objectItem.breakGrid(bits)
                    Case DataID.DATfrmObjectVCPlotCSD3053
                        objectItem = csd2018ClassFactories.objectPlanClassFactoryDATA(recordID)
                        objectItem.breakString(line)
                        objectPlan.addItem(objectItem)
                    Case DataID.DATfrmObjectVCPlotCSDFLEX3052
                        objectItem.breakGrid(bits)
                    ' This header's grid rows are stored under the datVGEProfilesOneEntry3050 ID,
                    ' not under a FLEX ID.
                    Case DataID.DATfrmRandomLabelsOBJECTCSD3049
                        objectItem = csd2018ClassFactories.objectPlanClassFactoryDATA(recordID)
                        objectItem.breakString(line)
                        objectPlan.addItem(objectItem)
                    Case DataID.datVGEProfilesOneEntry3050
                        objectItem.breakGrid(bits)
                    Case DataID.DATfrmobjectAlignAnnoCSD3060
                        objectItem = csd2018ClassFactories.objectPlanClassFactoryDATA(recordID)
                        objectItem.breakString(line)
                        objectPlan.addItem(objectItem)
                    Case DataID.DATfrmobjectAlignAnnoCSDFLEX3061
                        objectItem.breakGrid(bits)
                    Case Else
                        ' Lines with an unknown ID are collected under the heading line added
                        ' above.
                        outlist.Add(line)
                End Select
            End If
        Next
        ' More than the heading line means something was not read. Those lines are written to a
        ' temp file and shown to the user, and reading carries on.
        If outlist.Count > 1 Then
            Dim fname As String = My.Computer.FileSystem.GetTempFileName
            System.IO.File.WriteAllLines(fname, outlist)
            displayFile(fname)
        End If

    End Sub


    Public Sub clearLists()
        HOLDtestfrmAlignTextSettings.frmAlignSetDict.Clear()
    End Sub

    Public Sub refresh()
        ' Drops every loaded road object and reloads all road folders from disk.
        roads = New Dictionary(Of String, clsDummyRoad)
        readroads()
    End Sub

    Public Sub setUpCombos()
        ' The global instance builds only the combos that do not need drawing data: label sets,
        ' alignment points and label styles.
        If useGlobalLocations = True Then
            addAlignLabelAnnoSetToCombo(useGlobalLocations)
            addAlignmentPointsToCombo()
            ' The Integer is converted to comboSpecial. Only values that getLabelListName maps,
            ' here 26 to 42, get a list; the rest return at once. Example: 28 gives "ROADS", and
            ' 43 gives "" and adds nothing.
            For a = 26 To 100
                addLabelStylesToComboDict(a)
            Next
        Else
            addRoadsToComboDict()
            addLayersToComboDict()
            addTextStylesToComboDict()
            addTemplateToComboDict()        'add list of templates to combo dictionary
            addSurfaceToCOmboDict()
            addAlignToComboDict()
            addspecialToCombo()
            addPitShapesCOMBO()
            addChainageListToCombo()
            addlabelsHeadingToCombo()
            adddecimalsToCombo()
            addHorizJustToCombo()
            addOneRoadCodesToCombo()        'pit codes. Codes valid for one cl only. Eg LEB, REB
            addAllCodesToCombo()  'codes such as rbk that add the pit values together
            addScaleCombos()
            addAboveBelowToCombo()
            addSightDistTableToCombo()
            addAlignLabelAnnoSetToCombo(useGlobalLocations)
            addAlignmentPointsToCombo()
            For a = 26 To 100
                addLabelStylesToComboDict(a)
            Next
            addRoadPlotCodeGroups()
            addRoadPitOptionsCombo()
        End If
    End Sub

    Public Sub addRoadPitOptionsCombo()
        Dim newc As clsVariableTerms0
        Dim list As New List(Of clsVariableTerms0)
        ' The IDs 1 to 6 are the stored values, and the strings are what the user sees.
        newc = New clsVariableTerms0(1, "Auto")
        list.Add(newc)
        newc = New clsVariableTerms0(2, "Road CL")
        list.Add(newc)
        newc = New clsVariableTerms0(3, "Curb Elev")
        list.Add(newc)
        newc = New clsVariableTerms0(4, "All Elev")
        list.Add(newc)
        newc = New clsVariableTerms0(5, "No Elev")
        list.Add(newc)
        newc = New clsVariableTerms0(6, "Omit")
        list.Add(newc)
        comboDict.addStandardItems(comboSpecial.roadPitItemList55, list)

    End Sub
    Public Sub addRoadPlotCodeGroups()
        Dim cx As New clsCodeGroup1(True)
        cx = New clsCodeGroup1(True)
        Dim list As New List(Of String)
        list = cx.returnList
        Dim li2 As New List(Of clsVariableTerms0)
        Dim newc As clsVariableTerms0
        ' Each code group name is used as both the stored value and the shown text.
        For Each ed As String In list
            newc = New clsVariableTerms0(ed, ed)
            li2.Add(newc)
        Next
        comboDict.addStandardItems(comboSpecial.roadPlotCodeGroup53, li2)
    End Sub

    Public Sub addScaleCombos()
        Dim newc As clsVariableTerms0
        Dim listScale As New List(Of clsVariableTerms0)
        ' Option Compare Text makes this match any case of "Imperial". Doubled quotes put an inch
        ' mark into the text, giving entries such as 1" = 20'.
        If zdat.myDefaults.mUnits = "Imperial" Then
            Dim templist As New List(Of String)
            templist.Add("1"" = 1'")
            templist.Add("1"" = 4'")
            templist.Add("1"" = 8'")
            templist.Add("1"" = 10'")
            templist.Add("1"" = 20'")
            templist.Add("1"" = 30'")
            templist.Add("1"" = 40'")
            templist.Add("1"" = 60'")
            templist.Add("1"" = 100'")
            templist.Add("1"" = 200'")
            templist.Add("1"" = 400'")
            templist.Add("1"" = 500'")
            templist.Add("1"" = 1000'")
            templist.Add("1"" = 2000'")
            templist.Add("1"" = 5000'")
            templist.Add("1"" = 10000'")
            For Each ed As String In templist
                newc = New clsVariableTerms0(ed, ed)
                listScale.Add(newc)
            Next
        Else
            ' Metric scales are the ratio denominators, with each value used as both the stored
            ' value and the shown text.
            newc = New clsVariableTerms0("100", "100")
            listScale.Add(newc)
            newc = New clsVariableTerms0("200", "200")
            listScale.Add(newc)
            newc = New clsVariableTerms0("250", "250")
            listScale.Add(newc)
            newc = New clsVariableTerms0("500", "500")
            listScale.Add(newc)
            newc = New clsVariableTerms0("1000", "1000")
            listScale.Add(newc)
            newc = New clsVariableTerms0("2000", "2000")
            listScale.Add(newc)
            newc = New clsVariableTerms0("2500", "2500")
            listScale.Add(newc)
            newc = New clsVariableTerms0("5000", "5000")
            listScale.Add(newc)
        End If
        comboDict.addStandardItems(comboSpecial.scaleValues52, listScale)
        Dim com As New clsComboOptions
        ' The two scale option codes choose between the drawing scale and the scale picked from
        ' the list above.
        com.addTRX2("ScDraw1", "Always use drawing scale")
        com.addTRX2("ScDrawUser3", "User Scale")
        comboDict.addStandardItems(comboSpecial.scaleOptions51, com.comboitems)
    End Sub


    ''' <summary>
    ''' Layout names come from clsACW. setUpCombos does not call this, so the layout list is filled
    ''' only where this is called directly.
    ''' </summary>
    Public Sub addLayoutsToCombo()
        Dim mllist As List(Of String) = clsACW.getlayoutnames()
        comboDict.addStandardItems(comboSpecial.layoutNames56, mllist)
    End Sub

    Public Sub addAlignmentPointsToCombo()
        Dim com As New clsComboOptions
        clsChainageKeyList1.createComboList(com)
        comboDict.addStandardItems(comboSpecial.alignmentPointsGeom24, com.comboitems)
    End Sub
    ''' <summary>
    ''' An item with no label list name leaves its combo untouched. Otherwise the style names for
    ''' that list are read from the global or local plot items, chosen by useGlobalLocations, and
    ''' each name is used as both the stored value and the shown text.
    ''' </summary>
    Public Sub addLabelStylesToComboDict(ByVal item As comboSpecial)
        Dim listST As New List(Of String)
        Dim labellist As String = getLabelListName(item)
        If Trim(labellist) = "" Then Exit Sub
        If useGlobalLocations = True Then
            listST = zdat.globalPlotItems.returnstylelist(labellist)
        Else
            listST = zdat.localPlotItems.returnstylelist(labellist)
        End If
        Dim com As New clsComboOptions
        For Each ed As String In listST
            com.addTRX2(ed, ed)
        Next
        comboDict.addStandardItems(item, com.comboitems)
    End Sub
    Public Sub addAlignLabelAnnoSetToCombo(ByVal isGlobal As Boolean)
        Dim com As clsComboOptions = HOLDtestfrmAlignTextSettings.fillcomboOpt
        comboDict.addStandardItems(comboSpecial.alignmentAnnoLabelSet25, com.comboitems)
    End Sub
    Public Sub addSightDistTableToCombo()
        Dim wholelist As New List(Of clsVariableTerms0)
        Dim aitem As clsVariableTerms0 = Nothing

        ' The entries are copied into a new list before registering, so the combo holds its own
        ' list object.
        Dim com As clsComboOptions = globals.testfrmSightDistances.createComboEntries
        For Each bse As clsVariableTerms0 In com.comboitems
            wholelist.Add(bse)
        Next
        comboDict.addStandardItems(comboSpecial.sightDistances18, wholelist)
    End Sub
    Public Sub addLabelChainageToCombo()
        Dim wholelist As New List(Of clsVariableTerms0)
        Dim textlist As List(Of String)
        Dim aitem As clsVariableTerms0
        textlist = zdat.localPlotItems.returnstylelist("ROADS")
        ' A leading single-space entry lets the user pick no chainage label style.
        aitem = New clsVariableTerms0
        aitem.ARDEnglish = " "
        aitem.VariableText = " "
        wholelist.Add(aitem)
        For Each s As String In textlist
            aitem = New clsVariableTerms0
            aitem.ARDEnglish = s
            aitem.VariableText = s
            wholelist.Add(aitem)
        Next
        comboDict.addStandardItems(comboSpecial.labelstyleChainage14, wholelist)
    End Sub
    Public Sub adddecimalsToCombo()
        Dim wholelist As New List(Of clsVariableTerms0)
        Dim aitem As clsVariableTerms0
        ' Stored values 0 to 4 equal the decimal places shown.
        aitem = New clsVariableTerms0(0, "0")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(1, "1")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(2, "2")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(3, "3")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(4, "4")
        wholelist.Add(aitem)
        comboDict.addStandardItems(comboSpecial.cbodecimals15, wholelist)
    End Sub
    Public Sub addHorizJustToCombo()
        Dim wholelist As New List(Of clsVariableTerms0)
        Dim aitem As clsVariableTerms0
        ' 999 stands for the blank choice. The other values do not follow list order: Right is
        ' listed second but stores 2, and Centre is listed third but stores 1.
        aitem = New clsVariableTerms0(999, " ")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(0, "Left")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(2, "Right")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(1, "Centre")
        wholelist.Add(aitem)
        comboDict.addStandardItems(comboSpecial.horizontalJust16, wholelist)
    End Sub


    Public Sub addlabelsHeadingToCombo()
        Dim wholelist As New List(Of clsVariableTerms0)
        Dim textlist As List(Of String)
        Dim aitem As clsVariableTerms0
        textlist = zdat.localPlotItems.returnstylelist("HEADINGS")
        ' A leading single-space entry lets the user pick no heading style.
        aitem = New clsVariableTerms0
        aitem.ARDEnglish = " "
        aitem.VariableText = " "
        wholelist.Add(aitem)
        For Each s As String In textlist
            aitem = New clsVariableTerms0
            aitem.ARDEnglish = s
            aitem.VariableText = s
            wholelist.Add(aitem)
        Next
        comboDict.addStandardItems(comboSpecial.labelStyleHeadings27, wholelist)
    End Sub
    ''' <summary>
    ''' Builds the chainage-list choices for one road from the .chmanage files in
    ''' datafolder\roads\roadName, creating the folder if needed. With addroadname True, the combo
    ''' key is the enum value joined with the road name, so each road has its own list.
    ''' </summary>
    Public Sub addChainageListToCombo(ByVal roadName As String, ByVal addroadname As Boolean)

        Dim listfiles As New List(Of String)
        Dim cha As clsChainageKeyList1
        Dim foldpath As String = pbFixed(zdat.filePaths.datafolder) & "roads\" & roadName
        My.Computer.FileSystem.CreateDirectory(foldpath)
        Dim fils As ObjectModel.ReadOnlyCollection(Of String)
        fils = My.Computer.FileSystem.GetFiles(foldpath, FileIO.SearchOption.SearchTopLevelOnly, "*.chmanage")
        ' A road folder with no lists is seeded once. Every .chmanage file anywhere under the
        ' common folder is copied into it, a "Standard" list is created if none was copied, and
        ' the folder is listed again.
        If fils.Count = 0 Then
            fils = My.Computer.FileSystem.GetFiles(zdat.filePaths.commonFolder, FileIO.SearchOption.SearchAllSubDirectories, "*.chmanage")
            If fils Is Nothing = False Then
                Dim larray As New List(Of String)
                Dim ex, fn, n As String
                For Each aas As String In fils
                    breakFileName(aas, ex, fn, n)
                    larray.Add(fn)
                Next
                ' larray is built in the same order as fils, so index a pairs each source file
                ' with its target name. Files with the same name from different subfolders
                ' overwrite each other, because overwrite is True.
                For a = 0 To larray.Count - 1
                    Dim newfils As String = pbFixed(foldpath) & larray(a) & ".chmanage"
                    My.Computer.FileSystem.CopyFile(fils(a), newfils, True)
                Next

            End If

            Dim newname As String = pbFixed(foldpath) & "Standard.chmanage"

            If PBFileExists(newname) = False Then
                cha = New clsChainageKeyList1("Standard", newname, Nothing, "", Nothing, False)
                cha.save("")
            End If

            fils = My.Computer.FileSystem.GetFiles(foldpath, FileIO.SearchOption.SearchTopLevelOnly, "*.chmanage")
        End If
        ' The list starts with an empty entry so the user can pick no chainage list.
        listfiles.Add("")
        Dim nm, ex2, n2 As String
        For Each ass As String In fils
            breakFileName(ass, ex2, nm, n2)
            listfiles.Add(nm)
        Next
        Dim newlist As New List(Of clsVariableTerms0)
        Dim fx As clsVariableTerms0
        For Each sedg As String In listfiles
            fx = New clsVariableTerms0
            fx.ARDEnglish = sedg
            fx.VariableText = sedg
            newlist.Add(fx)
        Next
        If addroadname = True Then
            comboDict.addStandardItems(comboSpecial.chainageList11 & roadName, newlist)
        Else
            comboDict.addStandardItems(comboSpecial.chainageList11, newlist)
        End If
    End Sub


    ''' <summary>
    ''' Fills the same chainage-list combo key with fixed entries 1 to 5. setUpCombos uses this
    ''' overload rather than the per-road one.
    ''' </summary>
    Public Sub addChainageListToCombo()
        Dim wholelist As New List(Of clsVariableTerms0)
        Dim aitem As New clsVariableTerms0(1, "call addChainageListToCombo ")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(2, "Chainages List 1")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(3, "Chainages List 2")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(4, "Chainages List 3")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(5, "Chainages List 4")
        wholelist.Add(aitem)
        comboDict.addStandardItems(comboSpecial.chainageList11, wholelist)
    End Sub

    Public Sub addPitShapesCOMBO()
        Dim tx As clsComboOptions
        tx = globals.fillPitShapeCombo
        comboDict.addStandardItems(comboSpecial.pitShape10, tx.comboitems)
    End Sub

    ''' <summary>
    ''' Each subfolder of newRoadsfolder is one road, named after the last part of its path. A
    ''' folder whose name already matches a loaded road, ignoring case and outer spaces, is skipped.
    ''' This keeps repeated calls from adding duplicates.
    ''' </summary>
    Public Sub readroads()
        Dim directoryList As ObjectModel.ReadOnlyCollection(Of String)
        'list folders in data folder
        'open file with same name as folder and read
        directoryList = My.Computer.FileSystem.GetDirectories(zdat.filePaths.newRoadsfolder)
        Dim nameBits() As String
        Dim road As clsDummyRoad

        For Each Dir As String In directoryList
            nameBits = Split(Dir, IO.Path.DirectorySeparatorChar)        'get the name of the folder from the path
            road = findRoadByName(nameBits(UBound(nameBits))) 'is the road already in the list?
            If road Is Nothing = True Then
                road = New clsDummyRoad
                road.name.userName = nameBits(UBound(nameBits))            'add the name to the class
                road.parentClass = Me
                road.read("")
                ' Roads are keyed by name.guid as it stands after read (the one kept in the
                ' folder's Settings.Obj, which read writes when missing). Two folders giving the
                ' same guid make Add throw ArgumentException.
                roads.Add(road.name.guid, road)
            End If
        Next
    End Sub

    Public Function getroadsfiles() As List(Of String)
        Return Nothing
    End Function

    Public ReadOnly Property drawingName As String
        Get
            drawingName = DdrawingName
        End Get
    End Property

    ''' <summary>
    ''' Returns False, adding nothing, when a road with that name already exists. The name is
    ''' compared trimmed and ignoring case, but it is stored as given.
    ''' </summary>
    Public Function addRoad(ByVal newname As String) As Boolean
        'may be called from the clipboard import form or from the new road form
        Dim checdName As String = Trim(UCase(newname))
        If findRoadByName(checdName) Is Nothing = False Then Return False
        'not found, so add it
        Dim newRoad As New clsDummyRoad
        newRoad.name.userName = newname
        ' Every added road gets a new GUID, which read keeps in its Settings.Obj (or replaces with
        ' the one already there); the GUID after read is its dictionary key.
        newRoad.name.guid = Guid.NewGuid.ToString
        newRoad.read("")
        newRoad.parentClass = Me
        roads.Add(newRoad.name.guid, newRoad)
        ' The roads combo is rebuilt from the GUID lookup, not from roads. The new road appears in
        ' it only if the lookup already holds it.
        addRoadsToComboDict()
        Return True
    End Function

    ''' <summary>
    ''' Finds the road by name or creates one under the given GUID, then overwrites its name, GUID,
    ''' type and alignment flag. Nothing is read from disk. A road found by name keeps its old
    ''' dictionary key even though name.guid takes the new GUID.
    ''' </summary>
    Public Sub addTempAlignment(ByVal newname As String, ByVal GUID As String, ByVal rType As String, ByVal isOnlyAlignment As Boolean)
        'may be called from the clipboard import form or from the new road form
        Dim checdName As String = Trim(UCase(newname))
        Dim newRoad As clsDummyRoad
        newRoad = findRoadByName(checdName)
        If newRoad Is Nothing = True Then
            'add the road
            newRoad = New clsDummyRoad
            roads.Add(GUID, newRoad)
        End If
        newRoad.name.userName = newname
        newRoad.name.guid = GUID
        newRoad.roadType = rType
        newRoad.isOnlyAlignment = isOnlyAlignment
        newRoad.parentClass = Me
    End Sub


    Public Sub addspecialToCombo()
        Dim wholelist As New List(Of clsVariableTerms0)
        Dim aitem As New clsVariableTerms0(1, " ")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(2, "Special1")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(3, "Special2")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(4, "Special3")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(5, "Special4")
        wholelist.Add(aitem)
        comboDict.addStandardItems(comboSpecial.special1, wholelist)
    End Sub

    Public Sub addAboveBelowToCombo()
        Dim wholelist As New List(Of clsVariableTerms0)
        ' 0 is the blank choice, 1 is Above and 2 is Below.
        Dim aitem As New clsVariableTerms0(0, "")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(1, "Above")
        wholelist.Add(aitem)
        aitem = New clsVariableTerms0(2, "Below")
        wholelist.Add(aitem)
        comboDict.addStandardItems(comboSpecial.pipeabovebelow17, wholelist)
    End Sub


    Public Sub addLayersToComboDict()
        Dim ls As New List(Of String)
        getLayerList(ls)
        Dim others As List(Of clsVariableTerms0) = fillVarList(ls)
        comboDict.addStandardItems(comboSpecial.layers3, others)
    End Sub

    ''' <summary>
    ''' Overloads that take a list register it as given. The overloads without arguments build the
    ''' default code lists.
    ''' </summary>
    Public Sub addAllCodesToCombo(ByVal alist As List(Of clsVariableTerms0))
        comboDict.addStandardItems(comboSpecial.AllCode6, alist)
    End Sub

    Public Sub addAllCodesToCombo()
        Dim ls As New List(Of String)
        ' The all-code list repeats the five single-road codes and adds LBK, RBK, LFP, RFP and
        ' ALL.
        ls.Add("LEB")
        ls.Add("REB")
        ls.Add("C.L.")
        ls.Add("LBAT")
        ls.Add("RBAT")
        ls.Add("LBK")
        ls.Add("RBK")
        ls.Add("LFP")
        ls.Add("RFP")
        ls.Add("ALL")
        Dim others As List(Of clsVariableTerms0) = fillVarList(ls)
        comboDict.addStandardItems(comboSpecial.AllCode6, others)
    End Sub

    Public Sub addOneRoadCodesToCombo(ByVal alist As List(Of clsVariableTerms0))
        comboDict.addStandardItems(comboSpecial.oneCode5, alist)
    End Sub

    Public Sub addOneRoadCodesToCombo()
        Dim ls As New List(Of String)
        ls.Add("LEB")
        ls.Add("REB")
        ls.Add("C.L.")
        ls.Add("LBAT")
        ls.Add("RBAT")
        Dim others As List(Of clsVariableTerms0) = fillVarList(ls)
        comboDict.addStandardItems(comboSpecial.oneCode5, others)
    End Sub

    Public Sub addTextStylesToComboDict()
        Dim ls As New List(Of String)
        zdat.myFonts.getTextStyleList(ls)
        Dim others As List(Of clsVariableTerms0) = fillVarList(ls)
        comboDict.addStandardItems(comboSpecial.textStyle4, others)
    End Sub
    ''' <summary>
    ''' Makes one entry per string, with the same text as stored value and shown text. An empty
    ''' input gives an empty list.
    ''' </summary>
    Public Function fillVarList(ByVal alist As List(Of String)) As List(Of clsVariableTerms0)
        Dim newList As New List(Of clsVariableTerms0)
        Dim bitem As clsVariableTerms0
        For Each ls As String In alist
            bitem = New clsVariableTerms0
            bitem.ARDEnglish = ls
            bitem.VariableText = ls
            newList.Add(bitem)
        Next
        fillVarList = newList
    End Function


    Public Sub addAlignToComboDict()
        Dim tx As New clsComboOptions
        myalign.fillComboList(tx, True)
        comboDict.addStandardItems(comboSpecial.align7, tx.comboitems)
    End Sub

    Public Sub addTemplateToComboDict(ByVal data As List(Of clsVariableTerms0))
        comboDict.addStandardItems(comboSpecial.templates9, data)
    End Sub

    Public Sub addTemplateToComboDict()
        Dim leveldata As List(Of clsVariableTerms0) = New List(Of clsVariableTerms0)
        Dim lstmplates As List(Of String) = New List(Of String)
        Dim bitem As clsVariableTerms0 = New clsVariableTerms0("Temp1", "Temp1")
        leveldata.Add(bitem)
        bitem = New clsVariableTerms0("Temp2", "Temp2")
        leveldata.Add(bitem)
        leveldata = fillVarList(lstmplates)
        comboDict.addStandardItems(comboSpecial.templates9, leveldata)
    End Sub

    Public Sub addSurfaceToCOmboDict()
        Dim tx As New clsComboOptions
        zdat.mysurface.fillComboBox(tx, True)
        comboDict.addStandardItems(comboSpecial.surfaces8, tx.comboitems)
    End Sub
    ''' <summary>
    ''' Only grading (G) and road (R) lookup records become road choices, each with its own GUID as
    ''' the stored value and its name as the text. Alignment-only (A) records are left out.
    ''' </summary>
    Public Sub addRoadsToComboDict()
        Dim list As New List(Of clsVariableTerms0)
        Dim aitem As clsVariableTerms0
        For Each roa As KeyValuePair(Of String, clsRoadAlignLookup) In alignmentGUIDKeyNameValueList
            Select Case roa.Value.recordType
                Case "G"
                    aitem = New clsVariableTerms0
                    aitem.ARDEnglish = roa.Value.gradingGUID
                    aitem.VariableText = roa.Value.gradingName
                    list.Add(aitem)
                Case "R"
                    aitem = New clsVariableTerms0
                    aitem.ARDEnglish = roa.Value.roadGUID
                    aitem.VariableText = roa.Value.roadName
                    list.Add(aitem)
                Case Else
            End Select
        Next
        comboDict.addStandardItems(comboSpecial.roads2, list)
    End Sub
    ''' <summary>
    ''' Every lookup record becomes a choice stored by its alignment GUID. Only the shown text
    ''' depends on the type: the grading, road or alignment name.
    ''' </summary>
    Public Sub addAlignmentsToComboDict()
        Dim list As New List(Of clsVariableTerms0)
        Dim aitem As clsVariableTerms0
        For Each roa As KeyValuePair(Of String, clsRoadAlignLookup) In alignmentGUIDKeyNameValueList
            Select Case roa.Value.recordType
                Case "G"
                    aitem = New clsVariableTerms0
                    aitem.ARDEnglish = roa.Value.alignGUID
                    aitem.VariableText = roa.Value.gradingName
                    list.Add(aitem)
                Case "R"
                    aitem = New clsVariableTerms0
                    aitem.ARDEnglish = roa.Value.alignGUID
                    aitem.VariableText = roa.Value.roadName
                    list.Add(aitem)
                Case "A"
                    aitem = New clsVariableTerms0
                    aitem.ARDEnglish = roa.Value.alignGUID
                    aitem.VariableText = roa.Value.alignmentName
                    list.Add(aitem)
                Case Else
            End Select
        Next
        comboDict.addStandardItems(comboSpecial.alignmentGUIDNameList54, list)
    End Sub

    ''' <summary>
    ''' Returns the first road, in dictionary order, whose user name matches after trimming and
    ''' ignoring case. Returns Nothing when none match.
    ''' </summary>
    Public Function findRoadByName(ByVal nameToCheck As String) As clsDummyRoad
        nameToCheck = Trim(UCase(nameToCheck))
        For Each rd As KeyValuePair(Of String, clsDummyRoad) In roads
            If Trim(UCase(rd.Value.name.userName)) = nameToCheck Then Return rd.Value
        Next
        Return Nothing
    End Function


    Public Sub fillroads(ByVal cbo As ComboBox)
        comboDict.fillcombo(cbo, comboSpecial.roads2)
    End Sub
    ''' <summary>
    ''' Compares every current road with the road of the same name in previous. A road missing from
    ''' previous is compared with a blank road given this road's name. The changes for the road
    ''' named currentroadName are returned through thisRoadChanges.
    ''' </summary>
    Public Sub compare(ByVal previous As clsALLData, ByVal currentroadName As String, ByRef thisRoadChanges As List(Of clsDataChecker), ByVal item As DataID)
        Dim templist As List(Of String) = New List(Of String)
        For Each rd As KeyValuePair(Of String, clsDummyRoad) In roads
            Dim previousroad As clsDummyRoad = previous.findRoadByName(rd.Value.name.userName)
            If previousroad Is Nothing = True Then
                previousroad = New clsDummyRoad
                previousroad.name = rd.Value.name
            End If
            Dim changelist As List(Of clsDataChecker) = New List(Of clsDataChecker)
            rd.Value.dataCompare(previousroad, changelist, item)
            If currentroadName = rd.Value.name.userName Then thisRoadChanges = changelist
            If changelist.Count > 0 Then
                templist.Add("")
                templist.Add("")
                templist.Add("Road " & rd.Value.name.userName)
                templist.Add("=======================================================")
                templist.Add("")
                For Each dc As clsDataChecker In changelist
                    ' For combo-backed fields, the translated text is added as well when it
                    ' differs from the raw value. Example: a stored ID 2 that translates to
                    ' "Right" gets the extra pair of lines.
                    If dc.combo <> 0 Then
                        Dim cbo As clsComboOptions = comboDict.findcombo(dc.combo)
                        templist.Add("")
                        templist.Add(dc.controlName)
                        templist.Add("")
                        templist.Add("Old Value  " & dc.lastValue)
                        templist.Add("New Value  " & dc.currentValue)
                        templist.Add("")
                        If Trim(UCase(dc.lastValue)) <> Trim(UCase(cbo.translatedText(dc.lastValue))) Then
                            templist.Add("Old Value  " & cbo.translatedText(dc.lastValue))
                            templist.Add("New Value  " & cbo.translatedText(dc.currentValue))
                            templist.Add("")
                        End If
                    Else
                        templist.Add("")
                        templist.Add(dc.controlName)
                        templist.Add("")
                        templist.Add("Old Value  " & dc.lastValue)
                        templist.Add("New Value  " & dc.currentValue)
                        templist.Add("")
                    End If
                Next
            End If

        Next
        ' The report file is written and shown only when at least one road changed.
        If templist.Count > 0 Then
            System.IO.File.WriteAllLines("c:\temp\changes.txt", templist.ToArray)
            displayFile("c:\temp\changes.txt")
        End If
    End Sub
    ''' <summary>
    ''' Writes to the same default file that readCommon reads, or to specFile when one is given.
    ''' </summary>
    Public Sub writeCommon(Optional ByVal specFile As String = "")
        Dim output As New List(Of String)
        Dim FILEname As String
        If Trim(specFile) <> "" Then
            FILEname = specFile
        Else
            FILEname = dataFileName()                             'build the file name
        End If
        HOLDtestfrmAlignTextSettings.makeString(output)
        ' Label sets are written first, then the plan's item counter (3062) and each plan item. The
        ' file is overwritten, and readCommon reads these same record kinds back.
        objectPlan.makestring(output)
        For Each line In objectPlan.objectPlanList
            line.makeString(output)
        Next
        System.IO.File.WriteAllLines(FILEname, output)
    End Sub

    ''' <summary>
    ''' Both readCommon and writeCommon default to this path: Drawing.Data in the data folder.
    ''' </summary>
    Public Function dataFileName() As String
        Dim fname As String = pbFixed(zdat.filePaths.datafolder) & "Drawing.Data" 'make the file name to write to
        Return fname
    End Function
    Public Sub addToProfileToDictionary(ByVal key As IProfileKey, ByVal data As clsCSDPlotLine)
        ' An existing entry under the same key string is removed first, so the new plot line
        ' replaces it.
        Dim keyString As String = key.makestring
        If plotData.ContainsKey(keyString) = True Then
            plotData.Remove(keyString)
        End If
        plotData.Add(keyString, data)
    End Sub

    Public Sub deleteDesignProfiles(ByVal roadname As String)
        ' Keys are collected first and removed after the loop, because removing from a Dictionary
        ' while enumerating it throws InvalidOperationException. Road names match ignoring case.
        Dim delList As New List(Of String)
        For Each patterns As KeyValuePair(Of String, clsCSDPlotLine) In plotData
            If patterns.Value.roadName.Equals(roadname, StringComparison.CurrentCultureIgnoreCase) = True Then
                delList.Add(patterns.Key)
            End If
        Next
        For Each s As String In delList
            plotData.Remove(s)
        Next
    End Sub

    ''' <summary>
    ''' Returns Nothing when no plot line is stored under the key's string.
    ''' </summary>
    Public Function returnProfileData(ByVal key As IProfileKey) As clsCSDPlotLine
        Dim keyString As String = key.makestring
        If plotData.ContainsKey(keyString) Then
            Return plotData(keyString)
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' Gives the same result as getLabelListName.
    ''' </summary>
    Public Shared Function labelStyleTextID(ByVal item As comboSpecial) As String
        Dim fid As String = getLabelListName(item)
        Return fid
    End Function
    ''' <summary>
    ''' Maps the twenty label-style combo IDs (26 to 42 and 60 to 62) to the list names used by the
    ''' plot items. Any other value returns "", which addLabelStylesToComboDict treats as having no
    ''' list.
    ''' </summary>
    Public Shared Function getLabelListName(ByVal item As comboSpecial) As String
        Dim objectN As String = ""
        Select Case item
            Case comboSpecial.labelStyleAlignAnnoation26
                objectN = "ALIGNMENTANNO"
            Case comboSpecial.labelStyleHeadings27
                objectN = "HEADINGS"
            Case comboSpecial.labelStyleRoads28
                objectN = "ROADS"
            Case comboSpecial.labelStyleSurfaces29
                objectN = "SURFACES"
            Case comboSpecial.labelStylePipes30
                objectN = "PIPES"
            Case comboSpecial.labelStyleTitles31
                objectN = "TITLES"
            Case comboSpecial.labelStyleHouseCOnnections32
                objectN = "HOUSECONNECTIONS"
            Case comboSpecial.labelStyleVC33
                objectN = "VC"
            Case comboSpecial.labelStyleAlignment34
                objectN = "ALIGNMENT"
            Case comboSpecial.labelStylePipeStructures35
                objectN = "PIPESTRUCTURES"
            Case comboSpecial.labelStyleLots36
                objectN = "LOTS"
            Case comboSpecial.labelStyleLotLineLabel37
                objectN = "LOTLINELABEL"
            Case comboSpecial.labelStyleLotLineLevel38
                objectN = "LOTLINELEVEL"
            Case comboSpecial.labelStylePlotLayers39
                objectN = "PLOTLAYERS"
            Case comboSpecial.labelStylePlotLayersSurface40
                objectN = "PLOTLAYERSSURFACE"
            Case comboSpecial.labelStylePlotLayersProfile41
                objectN = "PLOTLAYERSPROFILE"
            Case comboSpecial.labelStylePlotLayout42
                objectN = "PLOTLAYOUT"
            Case comboSpecial.labelstylePlotAlignTangent60
                objectN = "LABELTANGENT"
            Case comboSpecial.labelstylePlotAlignArc61
                objectN = "LABELARC"
            Case comboSpecial.labelstylePlotAlignSpiral62
                objectN = "LABELSPIRAL"
        End Select
        Return objectN
    End Function


End Class

' Shared module that holds the program's id enums and moves clsDataStorage values between Windows
' Forms controls or DataGridView grids and their data lists. getcontrollist flattens a form's
' control tree into a dictionary keyed by upper-cased names, and genericWriteToformDICT and
' genericreadfromformDICT look controls up in it. The two flex routines instead match grid column
' names to each data item's controlProp. Combo values are translated through clsComboDict in both
' directions unless the combo id is chainageList11 or no dictionary is given. returnCurrentDrawing
' builds drawingDict on first use and keeps dataChecker paired with the active drawing's data.
' Option Compare Text makes = and <> on strings case-insensitive throughout.
Option Compare Text

Imports Microsoft.VisualBasic.FileIO.FileSystem
Public Module modUtilStandard
    ''' <summary>
    ''' Created on the first call of returnCurrentDrawing, so code that reads it directly sees
    ''' Nothing until that call has run.
    ''' </summary>
    Public drawingDict As torriRia.clsDrawingCollection
    ''' <summary>
    ''' One shared instance. Its fPbFormat turns a numeric Value, a field width fW and a decimal
    ''' count dp into the text that the writers below put into text boxes and grid cells.
    ''' </summary>
    Public myutilities As New clsMyUtility
    ''' <summary>
    ''' Combo ids: each data item carries one in its combo field, and the routines below pass it as
    ''' CInt to clsComboDict.findcombo. chainageList11 is the only value they treat specially,
    ''' skipping translation. Values are explicit and have gaps, so a new member needs its own
    ''' unused number.
    ''' </summary>
    Public Enum comboSpecial
        nothing0 = 0
        special1 = 1
        roads2 = 2
        layers3 = 3
        textStyle4 = 4
        oneCode5 = 5
        AllCode6 = 6
        align7 = 7
        surfaces8 = 8
        templates9 = 9
        pitShape10 = 10
        chainageList11 = 11
        labelstyleChainage14 = 14
        cbodecimals15 = 15
        horizontalJust16 = 16
        pipeabovebelow17 = 17
        sightDistances18 = 18
        profiles19 = 19
        rotate90List20 = 20
        gridRounding21 = 21
        GridChainageLocations22 = 22
        gridTextJustification23 = 23
        alignmentPointsGeom24 = 24
        'AlignmentAnnoLabSet.Name
        alignmentAnnoLabelSet25 = 25
        'LabelStyles
        labelStyleAlignAnnoation26 = 26
        labelStyleHeadings27 = 27
        labelStyleRoads28 = 28
        labelStyleSurfaces29 = 29
        labelStylePipes30 = 30
        labelStyleTitles31 = 31
        labelStyleHouseCOnnections32 = 32
        labelStyleVC33 = 33
        labelStyleAlignment34 = 34
        labelStylePipeStructures35 = 35
        labelStyleLots36 = 36
        labelStyleLotLineLabel37 = 37
        labelStyleLotLineLevel38 = 38
        labelStylePlotLayers39 = 39
        labelStylePlotLayersSurface40 = 40
        labelStylePlotLayersProfile41 = 41
        labelStylePlotLayout42 = 42

        labelstylePlotAlignTangent60 = 60
        labelstylePlotAlignArc61 = 61
        labelstylePlotAlignSpiral62 = 62

        vgeProfilePERRoad50 = 50
        scaleOptions51 = 51
        scaleValues52 = 52
        roadPlotCodeGroup53 = 53
        alignmentGUIDNameList54 = 54
        roadPitItemList55 = 55
        layoutNames56 = 56
        platePointList57 = 57

        subgradeVariations100 = 100


    End Enum
    ''' <summary>
    ''' Values are explicit except where noted. Members are compared by value, not by name, so each
    ''' new member needs a number no other member uses.
    ''' </summary>
    Public Enum tn
        SettingsMainHead = 1

        '<SETTINGS>
        '<FIXED5>
        SettingslabelStyle5 = 2005
        SettingsalignmentAnnotationLabelSet6 = 2006
        SettingstemplateDefinition7 = 2007

        '<ONEITEM>
        SettingsONEITEMlabelStyle1004 = 1004
        SettingsONEITEMalignmentAnnotationLabelSet1005 = 1005
        SettingsONEITEMtemplateDefinition1006 = 1006

        '<TOP>
        topSurfaces2 = 2
        topONESurfaceName89 = 89
        topAlignments3 = 3
        topONEAlignmentName90 = 90
        topRoadsOBJECTS4 = 4
        topKerbsOBJECTS5 = 5
        topProfilesOBJECTS6 = 6
        topCDSOBJECTS7 = 7
        topKnucklesOBJECTS8 = 8
        topRoundAboutOBJECTS9 = 9

        topDesignParent2000 = 2000
        '<STANDARD>
        templateListDesign1H = 2001
        stripDesign2H = 2002
        battersDesign3H = 2003
        variationsDesign4H = 2004
        '<OVERRIDE>
        labelOverRides8 = 2008
        '<GROUP>
        designGroup14 = 14
        subdesignGroup15 = 15

        '<OVERRIDE>
        designGroupOVER16
        subdesignGroupOVER17

        '<ONEITEM>
        topRoadName91 = 91
        topKerbsName92 = 92
        topProfilesName93 = 93
        topCDSName94 = 94
        topKnucklesName95 = 95
        topRoundAboutName96 = 96

        '<SYSTEM>
        systemEdit900 = 900
        systemDelete901 = 901
        systemCopy902 = 902
        systemMoveUP903 = 903
        systemMoveDown904 = 904
        systemUpdate905 = 905

        '<ONEITEM> 
        ONEITEMtemplateListDESIGN1000 = 1000
        '<ONEITEM> 
        oneItemDesignTemplate1100 = 1100
        oneItemDesignTemplate1101 = 1101
        oneItemDesignTemplate1102 = 1102
        oneItemDesignTemplate1103 = 1103
        oneItemDesignTemplate1104 = 1104
        oneItemDesignTemplate1105 = 1105
        oneItemDesignTemplate1106 = 1106
        oneItemDesignTemplate1107 = 1107
        oneItemDesignTemplate1108 = 1108
        oneItemDesignTemplate1109 = 1109
        oneItemDesignTemplate1110 = 1110
        oneItemDesignTemplate1111 = 1111
        oneItemDesignTemplate1112 = 1112
        oneItemDesignTemplate1113 = 1113
        oneItemDesignTemplate1114 = 1114
        oneItemDesignTemplate1115 = 1115
        oneItemDesignTemplate1116 = 1116
        oneItemDesignTemplate1117 = 1117
        oneItemDesignTemplate1118 = 1118


        ONEITEMstripDESIGN1001 = 1001
        ONEITEMbattersDESIGN1002 = 1002
        ONEITEMvariationsDESIGN1003 = 1003
        ONEITEMlabelLayerOverride1007 = 1007
        ONEITEMlabelStyleOverride1008 = 1008
        topProfileNodePLOT1009 = 1009
        profileBasicsPLOT2010 = 2010
        profileProfilesLinesPLOT2011 = 2011
        profileAnnotatePLOT2012 = 2012
        profileManager2020 = 2020
        topNodeInList99999 = 99999
    End Enum

    Public Enum roadpits
        auto1 = 1
        roadcl2 = 2
        kerb3 = 3
        allElve4 = 4
        nothing5 = 5
        omit6 = 6
    End Enum

    Public Enum sectionSaveID
        volumes1 = 1
        sectionplot2 = 2
        profileplot3 = 3
        leftsetout4 = 4
        rightsetout5 = 5
        modelling6 = 6
        createChainages7 = 7
        romVCPts8 = 8
        restoreStandard999 = 999
    End Enum
    ''' <summary>
    ''' Values are explicit apart from the last member. Adding a member with an existing number
    ''' makes the two compare equal.
    ''' </summary>
    Public Enum DataID
        cdsHeadersData3120 = 3120
        cdsT3121 = 3121
        cdsY3122 = 3122
        cdsCentre3123 = 3123
        cdsClub3124 = 3124
        cdsGeometry3125 = 3125

        onePlateGroupSeparator3099 = 3099
        onePlateHeaderData3100 = 3100
        onePlatePointData3101 = 3101
        onePlatePointCalculationMethod3102 = 3102
        onePlateCalculationOrder3103 = 3103
        onePlateSite3104 = 3104
        onePlateSpecifiedZ3105 = 3105
        onePlateRoadOffset3106 = 3106
        onePlateRoadCode3107 = 3107
        onePlateSurface3108 = 3108
        onePlateSurfaceXY3109 = 3109
        onePlateFromFront3110 = 3110
        onePlateFromBack3111 = 3111
        onePlateFromPlate3112 = 3112
        onePlateFromFrontBack3114 = 3114
        onePlateNoHeight3115 = 3115
        onePlateRoadChainageAndCode3116 = 3116
        onePlateRoadChainageAndOffset3117 = 3117

        alignSettingData3070 = 3070
        alignIPData3071 = 3071
        alignAnnotate3072 = 3072
        alignElements3073 = 3073
        alignRange3074 = 3074

        datVGEProfilesCollection3051 = 3051
        datVGEProfilesOneEntry3050 = 3050
        profilePlotTree3036 = 3036

        makerLocation2999 = 2999

        'NEW
        ''' <summary>The pipes node of the object plan; the class factories make nothing for it yet.</summary>
        DATfrmobjectPipe = 3063
        objectPlanCounter3062 = 3062

        DATfrmobjectAlignAnnoCSDFLEX3061 = 3061
        DATfrmobjectAlignAnnoCSD3060 = 3060
        DATfrmRandomOffsetsOBJECTCSDFLEX3059 = 3059
        DATfrmRandomOffsetsOBJECTCSD3058 = 3058
        DATfrmObjectRoadPlotCSDFLEX3057 = 3057
        DATfrmObjectRoadPlotCSD3056 = 3056
        DATfrmObjectSlopesFLEX3055 = 3055
        DATfrmObjectSlopes3054 = 3054
        DATfrmObjectVCPlotCSDFLEX3052 = 3052
        DATfrmObjectVCPlotCSD3053 = 3053
        ''' <summary>
        ''' Has the same value, 3050, as datVGEProfilesOneEntry3050, so the two are equal as enum
        ''' values and neither Select Case nor ToString can tell them apart.
        ''' </summary>
        DATfrmRandomLabelsOBJECTCSDFLEX3050 = 3050
        DATfrmRandomLabelsOBJECTCSD3049 = 3049
        DATfrmTemplateFLEXRight = 3048
        DATfrmTemplateFLEXLeft = 3047
        DATfrmTemplate = 3046
        DATfrmProfileManagerSimple3045 = 3045
        DATfrmObjectChainageRangesFLEX = 3043
        DATfrmObjectChainageRanges3039 = 3039
        DATfrmProfileSettings3042 = 3042
        DATfrmProfileScales3038 = 3038
        DATfrmAlignAnnoChainagesFLEX = 3033
        DATfrmAlignAnnoChainages = 3032
        DATfrmFlexFLEX = 3031
        DATfrmFlex = 3030
        DATfrmAlignTextSettings3028 = 3028
        DATfrmAlignTextSettingsFLEX3029 = 3029
        DATfrmObjectGrid = 3027
        DATfrmTestPlotsFlex = 3034
        DATfrmTestPlotsBandFlex = 3035
        DATfrmTestPlots = 3026
        DATfrmProfileLegWidths3024 = 3024
        DATfrmProfilePlotSuperValues3023 = 3023
        DATfrmProfileAddHatching3022 = 3022
        DATfrmProfileAddProfile3021 = 3021
        DATfrmProfileAddSuper3020 = 3020
        DATfrmProfileAddHecto3019 = 3019
        DATfrmProfileAddVerticalDetails3018 = 3018
        DATfrmProfilePlotHeadings3017 = 3017
        DATfrmProfileVCTextSelection3016 = 3016
        DATfrmProfileAddPipes3015 = 3015
        DATfrmProfileAddCutVolumes3014 = 3014
        DATfrmProfileCutFillOnProfile3013 = 3013
        DATfrmProfileAddCutAndFill3012 = 3012
        DATfrmProfileAddSectNos3011 = 3011
        DATfrmProfileAddTitle3010 = 3010
        DATfrmProfileAddPointNos3009 = 3009
        DATfrmProfileAddOffsets3008 = 3008
        DATfrmProfileAddIntersection3007 = 3007
        DATfrmProfileAddGeometry3006 = 3006
        DATfrmProfileAddFillVolumes3005 = 3005
        DATfrmProfileAddElevations3004 = 3004
        DATfrmProfileAddDrawingLength3003 = 3003
        DATfrmProfileAddDistance3002 = 3002
        DATfrmProfileAddChainage3001 = 3001
        DATfrmRoadSightDist2010 = 2010
        DATfrmRoadSightDistGrid2011 = 2011
        DATfrmSightDistances2008 = 2008
        DATfrmSightDistancesGrid2009 = 2009
        DATfrmUSProfileChainage = 3025
        DATfrmTabsTesting = 2006
        DATfrmTestingPanel = 2005
        DATfrmDefaultsExtras = 2004
        DATfrmdemo = 2003
        DATfrmChainageWatch = 2002
        DATfrmDrainPitShape2001 = 2001
        ROADName100 = 100

        DATfrmtestcombos101 = 101
        DATfrmtestcombosGrid102 = 102

        PIPENetwork500 = 500
        EPANET800 = 800
        SWMM1000 = 1000

        SYSTEM2000 = 2000

        'new october 2016

        testTreeView3000 = 3000

        ''Junction Editor October 2018
        DATfrmPitToRoadData2015 = 2015
        DATfrmPitToRoadDataEntry2016 = 2016
        DATfrmPitToRoadForm2017 = 2017

        'UK Overhaul 2019 Code
        subgradeChainageRange4000 = 4000
        subgradeSlopeSpecBoth4001 = 4001
        subgradeSlopeSpecLeft4002 = 4002
        subgradeSlopeSpecRight4003 = 4003
        subgradeDefaultLineLayer4004 = 4004
        subgradeWidthSpecBoth4005 = 4005
        subgradeWidthSpecLeft4006 = 4006
        subgradeWidthSpecRight4007 = 4007

        vcIP5000 = 5000
        ''' <summary>
        ''' No initializer, so it is one more than vcIP5000: 5001.
        ''' </summary>
        vcChainageCheck5001
    End Enum

    ''' <summary>
    ''' Replaced by returnCurrentDrawing whenever the clsALLData it returns changes. Anything still
    ''' holding the old reference keeps the earlier object.
    ''' </summary>
    Public dataChecker As clsALLData

    ''' <summary>
    ''' Swaps through ByRef. The caller must pass variables: an expression or a property passed
    ''' ByRef may be swapped only in a temporary copy.
    ''' </summary>
    Public Sub swapOBJ(ByRef item1 As Object, ByRef item2 As Object)
        Dim temp As Object
        temp = item1
        item1 = item2
        item2 = temp
    End Sub

    '*****************************************************************************************************************************
    '*****************************************************************************************************************************

    'generic form routines with clsData Storage

    '*****************************************************************************************************************************
    '*****************************************************************************************************************************
    Public Sub getcontrollist(ByRef controldict As Generic.Dictionary(Of String, Windows.Forms.Control), ByVal theform As Windows.Forms.Control)

        Dim str As String
        Dim control As Windows.Forms.Control
        Dim ctrlList As List(Of Windows.Forms.Control)
        ctrlList = New List(Of Windows.Forms.Control)
        FindControlRecursive(ctrlList, theform)
        'NOW EXPORT TO DICTIONARY

        controldict = New Generic.Dictionary(Of String, Windows.Forms.Control)
        For Each control In ctrlList
            ' Only the blank test uses the trimmed name; the key is the untrimmed name
            ' upper-cased, and lookups in the form routines use UCase of controlName to match it.
            str = Trim(control.Name)
            If str <> "" Then controldict.Add(UCase(control.Name), control)
        Next control
    End Sub
    ''' <summary>
    ''' Depth-first, pre-order walk: each control is added before its children, so the parent comes
    ''' first and each container's contents follow it. It returns the same list it was given, now
    ''' appended to; a Nothing parent adds nothing.
    ''' </summary>
    Public Function FindControlRecursive(ByVal list As List(Of Windows.Forms.Control), ByVal parent As Windows.Forms.Control) As List(Of Windows.Forms.Control)

        If parent Is Nothing Then Return list
        list.Add(parent)
        For Each child As Windows.Forms.Control In parent.Controls
            FindControlRecursive(list, child)
        Next
        Return list
    End Function
    ''' <summary>
    ''' Writes one grid row per IFlexWriter: row i is filled from list.Item(i). Columns are matched
    ''' to fields by name using the first item only, so every item must hold its fields in the same
    ''' order.
    ''' </summary>
    Public Sub genericWriteToFlexDICT(ByVal flex As System.Windows.Forms.DataGridView, _
                                                                            ByVal combolist As torriRia.clsComboDict, _
                                                                            ByVal list As List(Of IFlexWriter), ByVal noDelete As Boolean)
        Dim gridCount As Integer = -1
        Dim comboOption As torriRia.clsComboOptions
        Dim data As clsDataStorage
        Dim indexList() As Integer
        Dim lastused As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Exception
        Dim cbodict As clsComboDict
        ' With noDelete the existing rows are kept and overwritten from row 0. Otherwise the grid
        ' is emptied first, and clearFlex is used if Rows.Clear throws.
        If noDelete = True Then
        Else
            Try
                flex.Rows.Clear()
            Catch k
                clearFlex(flex, False)
            End Try
        End If


        ' An empty list returns here, after any clearing but before the grid is hidden, so its
        ' visibility is left as it was.
        If list.Count = 0 Then Exit Sub
        gridCount = -1
        'make clear data list
        If combolist Is Nothing Then cbodict = New clsComboDict
        ' The grid stays hidden while its cells are filled and is shown again after the last row.
        flex.Visible = False
        ' indexList maps a field position j to a grid column. Its size is the larger of the first
        ' item's field count and the last column index, and every slot starts at -1, meaning no
        ' column.
        ReDim indexList(list.Item(0).list.Count)
        lastused = flex.Columns.Count - 1
        If lastused > UBound(indexList) Then ReDim indexList(lastused)
        For i = 0 To UBound(indexList)
            indexList(i) = -1
        Next
        ' For each column, the first field whose controlProp equals the column name, ignoring
        ' case, takes that column. Example: columns Chainage and Offset with fields Offset, Code,
        ' Chainage give indexList 1, -1, 0, so Code is never written.
        For i = 0 To lastused
            For j = 0 To list.Item(0).list.Count - 1
                If flex.Columns.Item(i).Name.Equals(list.Item(0).list.Item(j).controlProp, StringComparison.OrdinalIgnoreCase) Then
                    indexList(j) = i
                    Exit For
                End If
            Next
        Next

        For i = 0 To list.Count - 1
            gridCount = gridCount + 1
            ' Called with row index gridCount before that row's cells are written. gridCount
            ' equals i here, so grid rows and list items line up one to one.
            modStandardRoutines.addrowtoflexIfNeeded(gridCount, flex)
            For j = 0 To list.Item(i).list.Count - 1
                If indexList(j) >= 0 Then
                    data = list.Item(i).list.Item(j)
                    Try
                        Select Case data.controltype
                            Case modEnums.controltype.flexCombo
                                ' Translation is skipped for chainageList11 and when no combo
                                ' dictionary was passed. If findcombo returns Nothing, the value
                                ' is also shown untranslated.
                                If data.combo = modUtilStandard.comboSpecial.chainageList11 OrElse combolist Is Nothing Then
                                    comboOption = Nothing
                                Else
                                    comboOption = combolist.findcombo(CInt(data.combo))
                                End If
                                If comboOption Is Nothing Then
                                    ' An untranslated combo cell shows the formatted number when
                                    ' useValue is set, and textProp otherwise.
                                    If data.useValue Then
                                        flex.Rows(i).Cells(indexList(j)).Value = Trim(myutilities.fPbFormat(data.Value, data.fW, data.dp))
                                    Else
                                        flex.Rows(i).Cells(indexList(j)).Value = data.textProp
                                    End If
                                Else
                                    flex.Rows(i).Cells(indexList(j)).Value = comboOption.translatedText(data.textProp)
                                End If
                            Case modEnums.controltype.flexText
                                If data.useValue Then
                                    flex.Rows(i).Cells(indexList(j)).Value = Trim(myutilities.fPbFormat(data.Value, data.fW, data.dp))
                                Else
                                    flex.Rows(i).Cells(indexList(j)).Value = data.text
                                End If
                            Case modEnums.controltype.flexCheck
                                flex.Rows(i).Cells(indexList(j)).Value = False
                                ' Only the text "1" ticks the box; any other text, empty included,
                                ' leaves it False.
                                If data.text = "1" Then flex.Rows(i).Cells(indexList(j)).Value = True
                        End Select
                    Catch ex As Exception
                        Dim str As String
                        str = data.controlProp
                    End Try

                End If
            Next
        Next
        flex.Visible = True
    End Sub
    ''' <summary>
    ''' Reads grid rows back into the list's items, using the same column matching and combo rules
    ''' as genericWriteToFlexDICT. When columnCheck is 0 or more, a row that is blank in that column
    ''' is skipped and does not use up a list item. count returns the index of the last item filled,
    ''' or -1 when none is filled.
    ''' </summary>
    Public Sub genericReadFromFlexDICT(ByVal flex As System.Windows.Forms.DataGridView, _
                                                      ByVal combolist As torriRia.clsComboDict, _
                                                      ByVal list As List(Of IFlexWriter), ByRef count As Integer, ByVal columnCheck As Integer)

        If list.Count = 0 Then Exit Sub
        Dim gridCount As Integer = -1
        Dim comboOption As torriRia.clsComboOptions
        Dim data As clsDataStorage
        Dim r As Integer
        Dim indexList() As Integer
        Dim lastused As Integer = 0
        Dim cbodict As clsComboDict
        If combolist Is Nothing Then cbodict = New clsComboDict

        'populate index list to store the order of the flex columns relative to the datadict data stuire
        'ie ist position in the datadict list relates to the rown in the flex
        ReDim indexList(list.Item(0).list.Count)
        'count the columns in the header
        For Each item As DataGridViewColumn In flex.Columns
            lastused = lastused + 1
        Next
        lastused = lastused - 1
        'Lastused now = the last column number not total columns

        If lastused > UBound(indexList) Then ReDim indexList(lastused)
        For r = 0 To UBound(indexList)
            indexList(r) = -1
        Next


        ' Same name matching as the writer, again built from the first item's fields only.
        For c = 0 To lastused
            For r = 0 To list.Item(0).list.Count - 1
                If flex.Columns.Item(c).Name.Equals(list.Item(0).list.Item(r).controlProp, StringComparison.OrdinalIgnoreCase) Then
                    indexList(r) = c
                    Exit For
                End If
            Next

        Next

        'write datadict to flex

        For r = 0 To list.Count - 1
            ' Example: rows 0 to 3 with row 1 blank in columnCheck fill items 0, 1 and 2 from rows
            ' 0, 2 and 3, and count ends at 2. Rows past list.Count - 1 are never read.
            If columnCheck >= 0 Then
                If Trim(CStr(flex.Rows(r).Cells(columnCheck).Value)) = "" Then

                    Continue For
                End If
            End If

            gridCount = gridCount + 1
            ' Items are taken by gridCount, not by r, so a skipped row shifts every later row onto
            ' the previous item.
            For c = 0 To list.Item(gridCount).list.Count - 1
                If indexList(c) >= 0 Then
                    data = list.Item(gridCount).list.Item(c)
                    Try
                        Select Case data.controltype
                            Case modEnums.controltype.flexText
                                ' A text cell goes through setTextAndCompute, which gets the raw
                                ' cell text.
                                data.setTextAndCompute(CStr(flex.Rows(r).Cells(indexList(c)).Value), 0)

                            Case modEnums.controltype.flexCombo
                                If data.combo = modUtilStandard.comboSpecial.chainageList11 OrElse combolist Is Nothing Then
                                    comboOption = Nothing
                                Else
                                    comboOption = combolist.findcombo(CInt(data.combo))
                                End If
                                Dim str As String
                                str = Trim(CStr(flex.Rows(r).Cells(indexList(c)).Value))
                                If Not (comboOption Is Nothing) Then

                                    ' readText maps the text shown in the grid back to what is
                                    ' stored, taking the place of translatedText on the way in.
                                    data.textProp = comboOption.readText(str)
                                Else
                                    data.textProp = str
                                End If

                            Case modEnums.controltype.flexCheck
                                data.textProp = "0"
                                ' A ticked cell stores "1" and any other state stores "0".
                                If CBool(flex.Rows(r).Cells(indexList(c)).Value) Then
                                    data.textProp = "1"
                                Else
                                    data.textProp = "0"
                                End If
                        End Select
                    Catch ex As Exception
                        Dim str As String
                        str = data.controlProp
                    End Try


                End If
            Next
        Next
        ' Set once, after all rows are read, to the last item index used.
        count = gridCount
    End Sub
    ''' <summary>
    ''' Puts each data item into the control whose upper-cased controlName is a key in controldict;
    ''' items with no matching control are skipped. controltype decides how the value is written.
    ''' CType throws InvalidCastException when a check or radio item names a control of another
    ''' type.
    ''' </summary>
    Public Sub genericWriteToformDICT(ByVal variables As List(Of clsDataStorage), ByVal controldict As Generic.Dictionary(Of String, System.Windows.Forms.Control), ByVal comboDict As clsComboDict)
        Dim controlname As String
        Dim comboOption As torriRia.clsComboOptions

        For Each itm1 In variables
            controlname = UCase(itm1.controlName)
            If controldict.ContainsKey(controlname) Then
                Select Case itm1.controltype
                    Case modEnums.controltype.textbox
                        If itm1.useValue Then
                            controldict.Item(controlname).Text = Trim(myutilities.fPbFormat(itm1.Value, itm1.fW, itm1.dp))
                        Else
                            ' Without useValue, a positive field width still shows Value formatted
                            ' as a number instead of the item's text.
                            If itm1.fW > 0 Then
                                controldict.Item(controlname).Text = Trim(myutilities.fPbFormat(itm1.Value, itm1.fW, itm1.dp))
                            Else
                                controldict.Item(controlname).Text = itm1.text
                            End If

                        End If
                    Case modEnums.controltype.combo
                        ' noRead items are left out in both directions, because this writer and
                        ' genericreadfromformDICT both skip them.
                        If itm1.noRead Then Continue For
                        comboOption = Nothing
                        ' Same translation choice as the grid writer: none for chainageList11,
                        ' none without a dictionary, and none when findcombo finds nothing.
                        If itm1.combo = modUtilStandard.comboSpecial.chainageList11 Then
                            comboOption = Nothing
                        Else

                            If comboDict Is Nothing Then
                                comboOption = Nothing
                            Else
                                comboOption = comboDict.findcombo(CInt(itm1.combo))
                            End If
                        End If
                        If comboOption IsNot Nothing Then
                            controldict.Item(controlname).Text = comboOption.translatedText(itm1.text)
                        Else
                            controldict.Item(controlname).Text = itm1.text
                        End If
                    Case modEnums.controltype.check
                        Dim check As Windows.Forms.CheckBox
                        check = CType(controldict.Item(controlname), Windows.Forms.CheckBox)
                        If Trim(itm1.text) = "1" Then
                            check.Checked = True
                        Else
                            check.Checked = False
                        End If
                    Case modEnums.controltype.radio
                        Dim radio As Windows.Forms.RadioButton
                        radio = CType(controldict.Item(controlname), Windows.Forms.RadioButton)
                        ' Only ever turns a radio on. Windows Forms unchecks the other radios in
                        ' the same container when one is checked, so a group needs just its "1"
                        ' item.
                        If Trim(itm1.text) = "1" Then
                            radio.Checked = True
                        End If
                End Select
            End If
        Next
    End Sub
    ''' <summary>
    ''' Reads control state back into each item whose control is in controldict, with the same
    ''' matching, noRead and combo rules as genericWriteToformDICT. Check boxes and radios store "1"
    ''' or "0".
    ''' </summary>
    Public Sub genericreadfromformDICT(ByVal variables As List(Of clsDataStorage), ByVal controldict As Generic.Dictionary(Of String, System.Windows.Forms.Control), ByVal comboDict As clsComboDict)

        Dim controlname As String
        Dim comboOption As torriRia.clsComboOptions

        For Each itm1 In variables
            controlname = UCase(itm1.controlName)
            If controldict.ContainsKey(controlname) Then
                Select Case itm1.controltype
                    Case modEnums.controltype.textbox
                        itm1.text = controldict.Item(controlname).Text()
                        ' computeVal runs only when useValue is False; with useValue set, only
                        ' text changes here.
                        If itm1.useValue = False Then
                            itm1.computeVal()
                        End If
                    Case modEnums.controltype.combo
                        If itm1.noRead Then Continue For
                        comboOption = Nothing
                        If itm1.combo = modUtilStandard.comboSpecial.chainageList11 Then
                            comboOption = Nothing
                        Else

                            If comboDict Is Nothing Then
                                comboOption = Nothing
                            Else
                                comboOption = comboDict.findcombo(CInt(itm1.combo))
                            End If
                        End If

                        ' A translated combo stores readText's result without calling computeVal.
                        ' An untranslated combo stores the text and recomputes.
                        If Not (comboOption Is Nothing) Then
                            itm1.text = comboOption.readText(controldict.Item(controlname).Text)
                        Else
                            itm1.text = controldict.Item(controlname).Text
                            itm1.computeVal()
                        End If


                    Case modEnums.controltype.check
                        Dim check As Windows.Forms.CheckBox
                        check = CType(controldict.Item(controlname), Windows.Forms.CheckBox)
                        If check.Checked = True Then
                            itm1.text = "1"
                        Else
                            itm1.text = "0"
                        End If
                    Case modEnums.controltype.radio
                        Dim radio As Windows.Forms.RadioButton
                        radio = CType(controldict.Item(controlname), Windows.Forms.RadioButton)
                        If radio.Checked = True Then
                            itm1.text = "1"
                        Else
                            itm1.text = "0"
                        End If
                End Select

            End If
        Next
    End Sub
    ''' <summary>
    ''' Creates the drawing collection on first use. It then passes the active drawing's location to
    ''' addnew and returns the clsALLData it gives back. dataChecker, the drawing's data as last saved
    ''' (a second clsALLData of the same drawing, which Apply compares with and refreshes), is made
    ''' when there is none or the current drawing is another one.
    ''' </summary>
    Public Function returnCurrentDrawing() As torriRia.clsALLData
        ' Static, so it keeps its value between calls: it holds the clsALLData that dataChecker
        ' was last built for.
        Static checkerOf As torriRia.clsALLData
        If drawingDict Is Nothing Then drawingDict = New torriRia.clsDrawingCollection
        Dim currentdraw As torriRia.clsDrawingLocation
        Dim ALLData As torriRia.clsALLData
        currentdraw = clsACW.drawingNameData()
        ALLData = drawingDict.addnew(currentdraw)
        ' IsNot compares references, so any call that gets a different clsALLData object back from
        ' addnew rebuilds dataChecker from currentdraw. Or evaluates both tests every time.
        If dataChecker Is Nothing Or checkerOf IsNot ALLData Then
            dataChecker = New torriRia.clsALLData(currentdraw)
            checkerOf = ALLData
        End If

        Return ALLData
    End Function


End Module

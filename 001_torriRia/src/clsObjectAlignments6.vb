' Holds one alignment-annotation object plan: a set of form values plus a list of per-alignment
' entries that say whether and how each alignment is labelled in plan. readIOBJ rebuilds the plan
' from a text file. It sends "2" records to breakstringIOBJ for the form values, sends "4" records
' to the scaling object and turns the remaining lines into alignment entries; writeIOBJ saves them
' back in the same order. plot walks the selected entries, gathers labels for each from
' clsPlotAnnoByStyles and passes them in one batch to clsScaffoldPlot along with the entities
' already drawn under this plan. Option Compare Text makes every plain string = comparison in this
' file case-insensitive.
Option Compare Text
Imports System.Windows.Forms
Imports ardAssemblyOne

Public Class clsObjectALignments6
    Implements IObjectPlan
    Implements IPartialKey

    ''' <summary>
    ''' The order in which these fields are added to formVar in New is the field order that
    ''' makestringIOBJ writes and breakstringIOBJ reads, so reordering them shifts every value in
    ''' saved files.
    ''' </summary>
    Public cboPointvsStyleList As New clsDataStorage("cboPointvsStyleList", "", modEnums.controltype.combo, modUtilStandard.comboSpecial.alignmentAnnoLabelSet25)
    Public cboDefaultChainageList As New clsDataStorage("cboDefaultChainageList", "", modEnums.controltype.combo)
    Public txtdCreatedScale As New clsDataStorage("txtdCreatedScale", "", modEnums.controltype.textbox)
    Public cboScale As New clsDataStorage("cboScale", "", modEnums.controltype.combo)
    Public chkAppend As New clsDataStorage("chkAppend", "", modEnums.controltype.check)
    Public cboScaleOption As New clsDataStorage("cboScaleOption", "", modEnums.controltype.combo)
    Public txtsDescription As New clsDataStorage("txtsDescription", "", modEnums.controltype.textbox)
    ''' <summary>
    ''' lastNo and deleted are not form controls, but they sit in formVar too, so they are saved and
    ''' restored with the form values; deleted becomes "1" once deleteENtities has run.
    ''' </summary>
    Public lastNo As New clsDataStorage("", "", modEnums.controltype.nonformItem)
    Public deleted As New clsDataStorage("", "", modEnums.controltype.nonformItem)

    Public scaling As clsLabelsCanoScale
    ''' <summary>
    ''' One entry per alignment; the GUID and name lookups below return a zero-based index into this
    ''' list.
    ''' </summary>
    Public randomAlignlist As New List(Of DATfrmAlignAnnoChainagesRange)
    Public formVar As List(Of clsDataStorage)
    Private _itemID As Integer
    ''' <summary>
    ''' Filled by drawOneItem with at most one label, the one matching the requested key, and
    ''' cleared at the start of each call.
    ''' </summary>
    Public onelabelsList As New List(Of clsObjectPlotVariables)
    ''' <summary>
    ''' An entry that already matches the GUID (trimmed, case-insensitive) keeps its name and label
    ''' settings and only has its type and check state updated. A new entry defaults to the
    ''' "Standard" station list and to the GUID of the current drawing's "Standard" text settings,
    ''' or to an empty label set when no such settings exist.
    ''' </summary>
    Public Sub addAlignmentandType(alName As String, altype As String, alGUID As String, checkSetting As String)


        Dim pp As Integer = alignGUIDExists(alGUID)
        If pp >= 0 Then

            randomAlignlist(pp).alignType.text = altype
            randomAlignlist(pp).chkSelect.text = checkSetting
        Else
            Dim entry As New DATfrmAlignAnnoChainagesRange
            entry.alignName.text = alName
            entry.alignType.text = altype
            entry.alignGUID.text = alGUID

            entry.cboStationList.text = "Standard"

            Dim current As clsALLData = modUtilStandard.returnCurrentDrawing
            Dim labelset As DATfrmAlignTextSettings = current.HOLDtestfrmAlignTextSettings.returnItem("Standard")
            If labelset IsNot Nothing Then
                entry.cboLabelSet.text = labelset.GUID.text
            Else
                entry.cboLabelSet.text = ""
            End If

            entry.chkSelect.text = checkSetting
            randomAlignlist.Add(entry)
        End If

    End Sub
    ''' <summary>
    ''' Maps the alignment GUID to its drawing ID through the GUID list (roadguid3 source), takes
    ''' the annotation entities stored under that ID in the model-space cache and hands them to
    ''' deleteKey.
    ''' </summary>
    Public Sub deleteAlignAnno(ByVal alignGUID As String)
        'delete annotations for this alignment
        Dim cache As clsAutocadEntities = zdat.dictionaryData.returnENtities("_MODEL_", "", False)
        Dim id As Integer = CInt(zdat.guidList.returnDrawingIDfromGUID(alignGUID, modEnums.sourceForDictionary.roadguid3, True).data)
        Dim data As Dictionary(Of String, clsAutocadARDApplication) = cache.alignAnnoEntities(id)
        cache.deleteKey(data)
    End Sub
    ''' <summary>
    ''' Clears the selection on every entry, so plot draws nothing for them until they are selected
    ''' again.
    ''' </summary>
    Public Sub turnOff()
        For Each item In Me.randomAlignlist
            item.chkSelect.text = "0"
        Next
    End Sub
    ''' <summary>
    ''' plot skips entries flagged donotplotme whatever their chkSelect value, so passing True
    ''' suppresses every entry at once.
    ''' </summary>
    Public Sub fudgeplot(flag As Boolean)
        For Each item In Me.randomAlignlist
            item.donotplotme = flag
        Next
    End Sub
    ''' <summary>
    ''' Fills formVar in the fixed order that defines the serialized form line, then creates an
    ''' empty scaling object for readIOBJ to fill from record type 4.
    ''' </summary>
    Public Sub New()
        Me.formVar = New List(Of clsDataStorage)
        formVar.Add(cboPointvsStyleList)
        formVar.Add(cboDefaultChainageList)
        formVar.Add(txtdCreatedScale)
        formVar.Add(cboScale)
        formVar.Add(chkAppend)
        formVar.Add(cboScaleOption)
        formVar.Add(txtsDescription)
        formVar.Add(lastNo)
        formVar.Add(deleted)

        Me.scaling = New clsLabelsCanoScale()
    End Sub
    ''' <summary>
    ''' Builds the undelete list from labels recorded as deleted under this plan's item ID in
    ''' zdat.labelsdelete. Returns Nothing when there is no record, the record is empty, or no label
    ''' results. Each deleted key becomes a clsAlignmentAnnotationPlot with chainage, style,
    ''' alignment GUID and name, label code and range ID, and keeps the original key in undeleteKey
    ''' so the label can be restored.
    ''' </summary>
    Public Overloads Function returnDeleted(vp As clsARDViewport) As clsLabelUndelete
        Dim undeletes As New clsLabelUndelete
        Dim deletes As clsLabelsDeleteDictList = Nothing
        Dim newLabel As clsAlignmentAnnotationPlot
        Dim heading As String
        Dim usekey As String
        Dim roadentry As DATfrmAlignAnnoChainagesRange
        Dim roID As Integer
        heading = moduleGetTxt.GETTEXT(-9999, "ALignment")
        heading = heading & " " & Me.txtsDescription.text
        undeletes.deleteHeading = heading

        If (zdat.labelsdelete.dictDelete.ContainsKey(itemIDIOBJ)) Then
            deletes = zdat.labelsdelete.dictDelete.Item(itemIDIOBJ)
        End If
        If deletes Is Nothing Then Return Nothing
        If deletes.thelist.Count = 0 Then Return Nothing
        For Each item In deletes.thelist
            ' roadID7 holds the drawing ID; the GUID list maps it back to the alignment GUID key.
            usekey = zdat.guidList.returnDrawingIDfromData(item.roadID7).key

            roadentry = Me.findaLIGNfROMguidENtry(usekey)
            newLabel = New clsAlignmentAnnotationPlot()
            newLabel.chainage = item.chainage15

            newLabel.alignDIctID = CInt(item.roadID7)
            newLabel.plotStyle = zdat.localPlotItems.styleByIDFUN(CInt(item.labelStyleID12))
            newLabel.alignGUID = zdat.guidList.returnDrawingIDfromData(item.roadID7).key
            ' The GUID gives the index in myalign, and that index gives the displayed alignment
            ' name.
            roID = myalign.findalignbyGUID(newLabel.alignGUID)
            newLabel.alignName = myalign.get_name(roID)

            newLabel.labelType = item._Code16.text
            newLabel.rangeID = CInt(item._drawingElement9.text)
            newLabel.undeleteKey = item
            newLabel.parent = Me
            newLabel.entry = Me.findaLIGNfROMguidENtry(newLabel.alignGUID)


            undeletes.undeletes.Add(newLabel)

        Next
        If undeletes.undeletes.Count > 0 Then
            Return undeletes
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Returns the entry found by alignGUIDExists, or Nothing when the GUID is not in the list.
    ''' </summary>
    Public Function findaLIGNfROMguidENtry(roadGUID As String) As DATfrmAlignAnnoChainagesRange


        Dim pp As Integer = alignGUIDExists(roadGUID)
        If pp >= 0 Then
            Return randomAlignlist(pp)
        Else
            Return Nothing
        End If

    End Function
    ''' <summary>
    ''' Trimmed, case-insensitive name match; the first matching entry wins.
    ''' </summary>
    Public Function findAlignName(AlignName As String) As DATfrmAlignAnnoChainagesRange

        For Each xx As DATfrmAlignAnnoChainagesRange In Me.randomAlignlist
            If UCase(Trim(xx.alignName.text)) = Trim(UCase(AlignName)) Then Return xx
        Next
        Return Nothing

    End Function

    ''' <summary>
    ''' Walks myalign from 1 to count, skipping alignments for which isc3d is True and alignments
    ''' with a blank GUID. Each GUID is registered in the GUID list under the alignment4 source
    ''' before it is added. The three-argument overload is used, so new entries start unselected,
    ''' while existing ones keep their check state and only get a refreshed type.
    ''' </summary>
    Public Sub setUpALignmentList()
        Dim keyl As String

        Dim current As clsALLData = modUtilStandard.returnCurrentDrawing
        Dim cnt As Integer = myalign.count
        Dim alName As String
        Dim altype As String
        For i As Integer = 1 To cnt
            If myalign.isc3d(i) = False Then

                keyl = Trim(myalign.returnGUID(i))
                If keyl <> "" Then
                    zdat.guidList.returnDrawingIDfromGUID(keyl, modEnums.sourceForDictionary.alignment4, True)
                    altype = myalign.get_description(i)
                    ' Converts the stored description into the full object type text shown for the
                    ' entry.
                    altype = clsARDObjectTypes.returnFullObjectType(altype)

                    alName = current.nameFromGUID(keyl)

                    Me.addAlignmentandType(alName, altype, keyl)

                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same as the four-argument overload, except that new entries start with chkSelect "0" and
    ''' existing entries keep their check state.
    ''' </summary>
    Public Sub addAlignmentandType(alName As String, altype As String, alGUID As String)

        Dim pp As Integer = alignGUIDExists(alGUID)
        If pp >= 0 Then
            randomAlignlist(pp).alignType.text = altype
        Else
            Dim entry As New DATfrmAlignAnnoChainagesRange
            entry.alignName.text = alName
            entry.alignType.text = altype
            entry.alignGUID.text = alGUID

            entry.cboStationList.text = "Standard"

            Dim current As clsALLData = modUtilStandard.returnCurrentDrawing
            Dim labelset As DATfrmAlignTextSettings = current.HOLDtestfrmAlignTextSettings.returnItem("Standard")
            If labelset IsNot Nothing Then
                entry.cboLabelSet.text = labelset.GUID.text
            Else
                entry.cboLabelSet.text = ""
            End If

            entry.chkSelect.text = "0"
            randomAlignlist.Add(entry)
        End If

    End Sub

    ''' <summary>
    ''' Compares trimmed, upper-cased GUIDs and returns the first match's index; an empty list or no
    ''' match gives -1.
    ''' </summary>
    Public Function alignGUIDExists(GUID As String) As Integer
        GUID = Trim(UCase(GUID))
        For i As Integer = 0 To Me.randomAlignlist.Count - 1
            If Trim(UCase(randomAlignlist.Item(i).alignGUID.text)) = GUID Then Return i
        Next
        Return -1
    End Function


    ''' <summary>
    ''' Same search as alignGUIDExists, but on the alignment name.
    ''' </summary>
    Public Function roadnameexists(roadname As String) As Integer
        roadname = Trim(UCase(roadname))
        For i As Integer = 0 To Me.randomAlignlist.Count - 1
            If Trim(UCase(randomAlignlist.Item(i).alignName.text)) = roadname Then Return i
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Splits on "|" and assigns the i-th piece to the i-th formVar item, calling computeValue(0)
    ''' after each. Extra pieces are ignored and missing trailing pieces leave their fields
    ''' unchanged. For example, "a|b|c" sets only cboPointvsStyleList, cboDefaultChainageList and
    ''' txtdCreatedScale.
    ''' </summary>
    Public Sub breakstringIOBJ(data As String) Implements IObjectPlan.breakstringIOBJ
        Dim brk() As String
        brk = Split(data, "|")
        For i As Integer = 0 To formVar.Count - 1
            If i <= UBound(brk) Then
                formVar.Item(i).text = brk(i)
                formVar.Item(i).computeValue(0)
            End If
        Next
    End Sub


    Public Sub deleteitemIOBJ(itemnum As Integer) Implements IObjectPlan.deleteitemIOBJ
    End Sub


    ''' <summary>
    ''' This ID keys the drawn entities, the deleted-label lookup and the default file name.
    ''' </summary>
    Property itemIDIOBJ() As Integer Implements IObjectPlan.itemIDIOBJ
        Get
            Return Me._itemID
        End Get
        Set(value As Integer)
            Me._itemID = value
        End Set
    End Property

    Public Function makeformstringIOBJ() As String Implements IObjectPlan.makeformstringIOBJ
        Dim heading As String
        heading = moduleGetTxt.GETTEXT(-9999, "Alignment Annotation Plots")
        heading = heading & " " & Me.txtsDescription.text
        Return heading
    End Function

    Public Function makestringIOBJ() As String Implements IObjectPlan.makestringIOBJ
        Dim data As New System.Text.StringBuilder
        data.Append(2)
        data.Append("/*\")

        For Each item In Me.formVar
            appendItem(data, item.text)
        Next
        Return data.ToString
    End Function
    ''' <summary>
    ''' Reads every line of the file and hands the array to the overload below.
    ''' </summary>
    Public Sub readIOBJ(specifiedfile As String) Implements IObjectPlan.readIOBJ
        Dim data() As String = System.IO.File.ReadAllLines(specifiedfile)
        readIOBJ(data)
    End Sub
    ''' <summary>
    ''' Clears the entry list first, so loading replaces the entries rather than merging them. The
    ''' loop starts at index 1 because the first line holds the file ID written by writeIOBJ.
    ''' </summary>
    Public Sub readIOBJ(data() As String) Implements IObjectPlan.readIOBJ
        randomAlignlist.Clear()
        Dim data2() As String
        Dim item As DATfrmAlignAnnoChainagesRange = Nothing
        For f As Integer = 1 To UBound(data)
            data2 = Split(data(f), "/*\")

            Select Case data2(0)
                Case Is = 2
                    breakstringIOBJ(data2(1))

                Case Is = 4
                    Me.scaling.breakstring(data2(1))
                Case Else
                    Dim brk() As String
                    brk = Split(data(f), "|")
                    ' Other lines are split on "|" and dispatched on their leading number. An
                    ' entry record creates a new entry and appends it. A FLEX record adds grid
                    ' data to the most recently created entry, so FLEX lines must follow their
                    ' entry line.
                    Select Case CInt(Val(brk(0)))
                        Case Is = DataID.DATfrmAlignAnnoChainages
                            item = New DATfrmAlignAnnoChainagesRange()
                            randomAlignlist.Add(item)
                            item.breakstring(brk)
                        Case Is = DataID.DATfrmAlignAnnoChainagesFLEX
                            item.breakGrid(brk)
                    End Select
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Regenerates the labels of one entry for one viewport and draws nothing when the station list
    ''' is blank. When data is given, only the first generated label whose
    ''' makeLookUpKeyNoitemUniqueID equals data's is kept and drawn; it is also stored in
    ''' onelabelsList.
    ''' </summary>
    Public Sub drawOneItem(data As clsDictionaryDraw, entry As DATfrmAlignAnnoChainagesRange, vp As clsARDViewport, scale As Double, removeEdits As Boolean)
        Dim usekeycenter As String
        Dim labelStyleList As String
        Dim roadid As Integer
        Dim cnt As New clsPlotAnnoByStyles(entry.alignGUID.text, False)
        cnt.callingObjectClass = Me
        cnt.ALIGNlABELeNTRY = entry
        Dim txts As New List(Of String)
        labelStyleList = cboPointvsStyleList.text
        Dim usedata As Boolean = False
        Me.onelabelsList.Clear()
        If Trim(entry.cboStationList.text) <> "" Then
            Dim labels As New List(Of clsObjectPlotVariables)

            Dim cache As clsAutocadEntities
            Dim data2 As Dictionary(Of String, clsAutocadARDApplication) = Nothing


            roadid = CInt(zdat.guidList.returnDrawingIDfromGUID(entry.alignGUID.text, modEnums.sourceForDictionary.roadguid3, True).data)


            Dim key As New clsDictDataAlignmentLabelOneRoad6(modEnums.DictionaryDraw.planLabels16, Me.itemIDIOBJ, roadid)
            cache = zdat.dictionaryData.returnENtities("_MODEL_", "", False)

            usekeycenter = entry.chkRanges.text
            ' With no label set chosen, "0" is passed as the range setting whatever chkRanges
            ' holds.
            If Trim(entry.cboLabelSet.text) = "" Then
                usekeycenter = "0"
            End If
            Dim usekey As String = entry.cboStationList.text
            Dim vps As New List(Of clsARDViewport)
            vps.Add(vp)

            labels = cnt.applyAnnotations(usekey, labelStyleList, usekeycenter, vps, False, Nothing, roadid, txts, False)


            If data IsNot Nothing Then
                'get keylook for change.
                Dim templist As New List(Of clsObjectPlotVariables)

                Dim usekeylook As String = data.makeLookUpKeyNoitemUniqueID
                For Each thing In labels
                    If usekeylook = thing.dictDraw.makeLookUpKeyNoitemUniqueID Then
                        templist.Add(thing)
                        Exit For
                    End If
                Next
                If templist.Count > 0 Then
                    usedata = True
                    labels = templist
                    Me.onelabelsList.Add(templist.Item(0))

                End If

            End If
            ' data2 stays Nothing when a single matching label was found. Otherwise it holds the
            ' entities already drawn under this plan and this road, for clsScaffoldPlot to compare
            ' against.
            If Not usedata Then
                data2 = cache.matchInheritedDictDraw(key)

            End If
            Dim which As New clsScaffoldPlot
            which.drawOjectLabels(labels, True, False, data2, cache, removeEdits)
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If


    End Sub
    ''' <summary>
    ''' Fetches once all entities previously drawn under this plan's item ID. It then gathers labels
    ''' from each entry that is not flagged donotplotme, is found in myalign, has chkSelect "1" and
    ''' has a station list, draws all of them in a single call and refreshes the drawing.
    ''' </summary>
    Public Sub plot(update As Boolean, vp As List(Of clsARDViewport), resetEdits As Boolean, deletealignAnno As Boolean)
        Dim usekeycenter As String
        Dim labelStyleList As String
        Dim roadid As Integer
        Dim txts As New List(Of String)
        Dim labels As New List(Of clsObjectPlotVariables)

        Dim labels2 As List(Of clsObjectPlotVariables)
        Dim key As New clsDictDataAlignmentLabelALL6(modEnums.DictionaryDraw.planLabels16, Me.itemIDIOBJ)
        Dim cache As clsAutocadEntities = zdat.dictionaryData.returnENtities("_MODEL_", "", False)
        Dim data As Dictionary(Of String, clsAutocadARDApplication) = cache.matchInheritedDictDraw(key)

        For Each entry In Me.randomAlignlist
            If Not entry.donotplotme Then
                Dim alignIndex As Integer = myalign.findalignbyGUID(entry.alignGUID.text)

                ' An entry carrying this fixed GUID string is treated as found at index 0 even
                ' when the myalign lookup fails.
                If entry.alignGUID.text = "762CBAC0-3229-49C9-9C48-19D63E5E0696-A" Then
                    alignIndex = 0
                End If
                If alignIndex >= 0 Then
                    If entry.chkSelect.text = "1" Then

                        Dim cnt As New clsPlotAnnoByStyles(entry.alignGUID.text, False)
                        cnt.callingObjectClass = Me
                        cnt.ALIGNlABELeNTRY = entry
                        labelStyleList = cboPointvsStyleList.text


                        If Trim(entry.cboStationList.text) <> "" Then

                            usekeycenter = entry.chkRanges.text
                            ' Same rule as in drawOneItem: a blank label set forces the range
                            ' setting to "0".
                            If Trim(entry.cboLabelSet.text) = "" Then
                                usekeycenter = "0"
                            End If
                            Dim usekey As String = entry.cboStationList.text
                            roadid = CInt(zdat.guidList.returnDrawingIDfromGUID(entry.alignGUID.text, modEnums.sourceForDictionary.roadguid3, True).data)
                            ' txts is shared across all entries, so text lines from every
                            ' alignment build up in one list.
                            labels2 = cnt.applyAnnotations(usekey, labelStyleList, usekeycenter, vp, resetEdits, Nothing, roadid, txts, False)


                            If labels2.Count > 0 Then
                                labels.AddRange(labels2)
                            End If
                        End If
                    End If
                End If
            End If

        Next


        Dim which As New clsScaffoldPlot
        which.drawOjectLabels(labels, True, False, data, cache, resetEdits)
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

        ' Only when more than 2000 text lines were gathered are they written to a temporary file
        ' and shown with displayFile; otherwise they are discarded.
        If txts.Count > 2000 Then
            Dim fileLoc As String
            fileLoc = My.Computer.FileSystem.GetTempFileName
            Dim newfile As String = fileLoc
            System.IO.File.WriteAllLines(newfile, txts.ToArray)
            displayFile(newfile)

        End If


    End Sub
    ''' <summary>
    ''' Only flags and refreshes the drawing; labels are regenerated by plot, not here.
    ''' </summary>
    Public Sub redrawIOBJ(vp As List(Of clsARDViewport), scale As Double, updateflag As Boolean, removeEdits As Boolean, specifiedList As List(Of IlabelsPlot), singlepoint As Boolean) Implements IObjectPlan.redrawIOBJ

        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()

    End Sub
    Public Overloads Sub redraw(newpt As clsRandomVCPlotAll0, plotting As List(Of clsMyObjectCollection), update As Boolean)


    End Sub
    ''' <summary>
    ''' Turns the bearing a quarter step away from the line: a positive offset subtracts
    ''' clsACW.vbHalfPi, while a zero or negative offset adds it. For example, an offset of 3 on
    ''' bearing b gives b - vbHalfPi.
    ''' </summary>
    Public Function textangleRandomOffsets(offset As Double, bearing As Double) As Double


        If offset > 0 Then
            Return bearing - clsACW.vbHalfPi
        Else
            Return bearing + clsACW.vbHalfPi
        End If
    End Function

    Public Overloads Sub redraw(newpt As clsPlotItemRandomSurface5)

        Dim holdplot As New List(Of clsMyObjectCollection)


    End Sub
    Public Sub addnewpt(x As Double, y As Double)


    End Sub


    ''' <summary>
    ''' Builds a planLabels16 key with object type "6" (matching fidIOBJ), the plan ID, alignment
    ''' ID, range ID, chainage, viewport entries and label code. The style ID is set only when a
    ''' style is given, so PartialKey's keys carry no style and an empty code.
    ''' </summary>
    Public Function createLabelPlanObjectKey(plotstyle As clsPlotDrawAllItems, alignID As Integer, RangeID As Integer, chainage As Double, plotitem As String, VP As clsARDViewport) As clsDictionaryDraw
        Dim key As New clsDictionaryDraw(modEnums.DictionaryDraw.planLabels16)
        key._planObjectType4.text = "6"
        key._ObjectPlanListID8.text = Me.itemIDIOBJ
        key._RoadID7.text = alignID
        key._drawingElement9.text = RangeID

        key.chainage15 = chainage
        clsACW.addvpentries(VP, key)
        key._Code16.text = plotitem

        If plotstyle IsNot Nothing Then
            key.labelStyleID12 = plotstyle.internalID
        End If


        Return key
    End Function


    ''' <summary>
    ''' Clears the style's plot variables and loads the named values for this point. Depth, cut and
    ''' fill all receive level1 - level2. The slope is given as a percentage and as a 1-in figure;
    ''' for example, slope 0.02 gives 2 and 50. A zero slope stores "Flat" instead of dividing by
    ''' zero.
    ''' </summary>
    Public Sub addValuesForPlotting(plotstyle As clsPlotDrawAllItems, x As Double, y As Double, level1 As Double, level2 As Double, slope As Double, slopebear As Double, text1 As String, text2 As String, chainage As Double, offset As Double)

        Dim outplot As clsPlotDrawAllItems = plotstyle
        outplot.clearData()

        outplot.addToPlotVarDouble("plsX1", x)
        outplot.addToPlotVarDouble("plsY2", y)
        outplot.addToPlotVarDouble("plslevel3", level1)
        outplot.addToPlotVarDouble("plslevel4", level2)
        outplot.addToPlotVarDouble("plsdepth5", level1 - level2)
        outplot.addToPlotVarDouble("pls-cut-6", level1 - level2)
        outplot.addToPlotVarDouble("pls-fill-7", level1 - level2)
        outplot.addToPlotVarDouble("plsSlope%-8", slope * 100)

        If slope = 0 Then
            outplot.addToPlotVarString("plsSlope1in-9", "Flat")
        Else
            outplot.addToPlotVarDouble("plsSlope1in-9", 1 / slope)
        End If
        outplot.addToPlotVarString("plText1", text1)
        outplot.addToPlotVarString("plText2", text2)
        outplot.addToPlotVarDouble("plsSlopeBear-10", slopebear)
        outplot.addToPlotVarDouble("plALCH", chainage)
        outplot.addToPlotVarDouble("plALOFF", offset)

        outplot = Nothing

    End Sub

    ''' <summary>
    ''' Wraps a plan coordinate in a surface plot item; no other fields are set.
    ''' </summary>
    Public Function createPoint(x As Double, y As Double) As clsPlotItemRandomSurface5


        Dim holder As New clsPlotItemRandomSurface5
        holder.x = x
        holder.y = y


        Return holder
    End Function
    ''' <summary>
    ''' Finds the first entry whose name equals the fixed string and gives it the supplied GUID and
    ''' name; any later entries are left untouched.
    ''' </summary>
    Public Sub renameTempAlign(guid As String, name As String)
        For Each align As DATfrmAlignAnnoChainagesRange In randomAlignlist
            If align.alignName.text = "762CBAC0-3229-49C9-9C48-19D63E5E0696-A" Then
                align.alignGUID.text = guid
                align.alignName.text = name

                Exit For
            End If
        Next
    End Sub
    Public Sub redrawOneIOBJ(itemnum As Integer) Implements IObjectPlan.redrawOneIOBJ

    End Sub

    Public Sub writeIOBJ(specifiedfile As String) Implements IObjectPlan.writeIOBJ
        Dim data As New List(Of String)
        data.Add(fidIOBJ)
        data.Add(makestringIOBJ)
        data.Add(4 & "/*\" & Me.scaling.makeString)
        For Each item In randomAlignlist
            item.makestring(data)
        Next
        Dim usename As String
        If Trim(specifiedfile) <> "" Then
            usename = specifiedfile
        Else
            usename = objectfilename()
        End If

        System.IO.File.WriteAllLines(usename, data.ToArray)

    End Sub

    ''' <summary>
    ''' Allocates an item ID through getNextPlotItemID when it is still zero, so calling this
    ''' changes itemIDIOBJ. For example, ID 17 gives "...ObjectPlans\17.objplan".
    ''' </summary>
    Function objectfilename() As String
        Dim text As String = pbFixed(zdat.filePaths.datafolder) & "ObjectPlans\"
        If itemIDIOBJ = 0 Then
            itemIDIOBJ = getNextPlotItemID()
        End If
        text = text & CStr(itemIDIOBJ) & ".objplan"
        Return text
    End Function

    ''' <summary>
    ''' 6 is both the first line of the saved file and the object type written into label keys.
    ''' </summary>
    Function fidIOBJ() As Integer Implements IObjectPlan.fidIOBJ
        Return 6
    End Function
    ''' <summary>
    ''' Uses a plain = match, which Option Compare Text makes case-insensitive; unlike
    ''' alignGUIDExists, it does not trim.
    ''' </summary>
    Public Function returnEntry(guid As String) As DATfrmAlignAnnoChainagesRange
        For Each item In Me.randomAlignlist
            If item.alignGUID.text = guid Then Return item
        Next
        Return Nothing
    End Function
    Public Sub deleteEntry(number As Integer)

    End Sub

    Public Function findnearest(x As Double, y As Double) As Integer
        Dim pointno As Integer

        Return pointno


    End Function

    ''' <summary>
    ''' Moves the current cell to the first cell of the given row; any exception, such as a row
    ''' index out of range, is swallowed and the selection stays as it was.
    ''' </summary>
    Public Sub setInitialRow(flex As DataGridView, pointno As Integer)

        Try
            flex.CurrentCell = flex.Rows(pointno).Cells(0)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' data.integers(0) is the alignment ID, data.integers(1) the range ID and data.doubles(0) the
    ''' chainage; the resulting key has no style and an empty label code.
    ''' </summary>
    Public Function PartialKey(vp As clsARDViewport, data As clsDataHolder) As clsDictionaryDraw Implements IPartialKey.PartialKey
        Dim G As clsDictionaryDraw
        G = createLabelPlanObjectKey(Nothing, data.integers.Item(0), data.integers.Item(1), data.doubles.Item(0), "", vp)
        Return G
    End Function

    Public Sub addCopyToDescriptionIOBJ() Implements IObjectPlan.addCopyToDescriptionIOBJ
        Me.txtsDescription.text = Me.txtsDescription.text & " Copy"
    End Sub
    ''' <summary>
    ''' Gathers every entity drawn for this plan, matched by object type "6" and plan ID, and gives
    ''' clsScaffoldPlot an empty label list alongside them. It then marks the plan deleted and saves
    ''' it to the default file.
    ''' </summary>
    Public Sub deleteENtities(thecache As clsAutocadEntities, vp As clsARDViewport)
        Dim usekey As New clsDictDataAlignmentLabelALL6(modEnums.DictionaryDraw.planLabels16, itemIDIOBJ)
        usekey._planObjectType4.text = "6"
        usekey._ObjectPlanListID8.text = itemIDIOBJ
        Dim cache As clsAutocadEntities = zdat.dictionaryData.returnENtities("_MODEL_", "", False)
        Dim data As Dictionary(Of String, clsAutocadARDApplication) = cache.matchInheritedDictDraw(usekey)
        Dim labels As New List(Of clsObjectPlotVariables)
        Dim which As New clsScaffoldPlot
        which.drawOjectLabels(labels, True, False, data, cache, False)
        clsACW.SetUpdateFlag()
        clsACW.updateDrawing()
        Me.deleted.text = "1"
        writeIOBJ("")

    End Sub
    ''' <summary>
    ''' Resolves the road ID through the alignment4 source and lets clsPlotAnnoByStyles.delete
    ''' handle this alignment's labels for the given viewports and plan.
    ''' </summary>
    Public Sub deleteAlignment(alignGUID As String, vp As List(Of clsARDViewport))
        Dim cnt As New clsPlotAnnoByStyles(alignGUID, True)
        Dim roadid As Integer = CInt(zdat.guidList.returnDrawingIDfromGUID(alignGUID, modEnums.sourceForDictionary.alignment4, True).data)
        cnt.callingObjectClass = Me
        cnt.delete(vp, roadid, Me.itemIDIOBJ)


    End Sub

    ''' <summary>
    ''' Gathers the entries first and removes them afterwards, because removing from the list while
    ''' looping over it with For Each would raise an exception. An entry is dropped when
    ''' findalignbyGUID returns 0 or less.
    ''' </summary>
    Public Sub removedeleted()
        Dim alignNo As Integer
        Dim removes As New List(Of DATfrmAlignAnnoChainagesRange)
        For Each item In Me.randomAlignlist
            alignNo = myalign.findalignbyGUID(item.alignGUID.text)
            If alignNo <= 0 Then
                removes.Add(item)
            End If
        Next
        For Each remove In removes
            Me.randomAlignlist.Remove(remove)
        Next
    End Sub
    ''' <summary>
    ''' True only when the deleted field holds exactly "1", as set by deleteENtities.
    ''' </summary>
    Public Function isdeletedIOBJ() As Boolean Implements IObjectPlan.isdeletedIOBJ
        If Me.deleted.text = "1" Then
            Return True
        Else
            Return False
        End If
    End Function
End Class

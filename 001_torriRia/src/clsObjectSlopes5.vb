' Holds one random-slopes object plan: form settings kept as clsDataStorage values, a scaling
' object and a numbered list of slope items, each a pair of points with two texts. Items are added
' through addnewpt, saved by writeIOBJ as tagged lines and restored by readIOBJ. For drawing,
' createLabelsPlot turns stored items into clsRandomSlopesPlot labels with a resolved style, and
' redrawIOBJ plots them into each viewport with a key from createLabelPlanObjectKey. The same key,
' built without a unique ID, is matched against zdat.labelsdelete by returnDeleted and findnearest
' to find labels that were removed from the drawing.
Option Compare Text

Public Class clsObjectSlopes5
    Implements IObjectPlan
    Implements IPartialKey
    Public cboStyle As New clsDataStorage("cboStyle", "", controltype.combo)
    Public cboSurface1 As New clsDataStorage("cboSurface1", "", controltype.combo)
    Public txtdCreatedScale As New clsDataStorage("txtdCreatedScale", "", controltype.textbox)
    Public cboScale As New clsDataStorage("cboScale", "", controltype.combo)
    Public chkAppend As New clsDataStorage("chkAppend", "", controltype.check)
    Public cboScaleOption As New clsDataStorage("cboScaleOption", "", controltype.combo)
    Public txtsdescription As New clsDataStorage("txtsdescription", "", controltype.textbox)
    Public chkAutoZoom As New clsDataStorage("chkAutoZoom", "", controltype.combo)
    Public txtDWindowSize As New clsDataStorage("txtDWindowSize", "", controltype.textbox)
    ''' <summary>
    ''' lastNo and deleted are not bound to form controls but are listed in formVar, so they are
    ''' saved and restored with the form values; lastNo holds the last item number issued and
    ''' deleted is "1" when the whole plan is deleted.
    ''' </summary>
    Public lastNo As New clsDataStorage("", "", controltype.nonformItem)
    Public deleted As New clsDataStorage("", "", controltype.nonformItem)

    Public scaling As New clsLabelsCanoScale
    Public listofitems As New List(Of clsPlotItemRandomSlope0)
    ''' <summary>
    ''' Positional list of stored values: makestringIOBJ writes them in this order and
    ''' breakstringIOBJ reads them back by index, so the list order is the record format.
    ''' </summary>
    Public formVar As List(Of clsDataStorage)
    Public Sub New()
        formVar = New List(Of clsDataStorage)
        ' The order of these Add calls fixes each value's field position in the saved record;
        ' inserting or reordering entries shifts every later field when existing files are read.
        formVar.Add(cboStyle)
        formVar.Add(cboStyle)
        formVar.Add(cboSurface1)
        formVar.Add(txtdCreatedScale)
        formVar.Add(chkAppend)
        formVar.Add(cboScaleOption)
        formVar.Add(txtsdescription)
        formVar.Add(chkAutoZoom)
        formVar.Add(txtDWindowSize)
        formVar.Add(lastNo)
        formVar.Add(deleted)

        ' The default window size depends on the unit setting, 20 when metric and 50 otherwise; a
        ' loaded record overwrites it.
        If zdat.myDefaults.isMetric Then
            txtDWindowSize.setTextAndCompute("20", 20)
        Else
            txtDWindowSize.setTextAndCompute("50", 50)
        End If

    End Sub
    ''' <summary>
    ''' Collects the items whose labels are listed in zdat.labelsdelete so they can be offered for
    ''' undeletion under one heading. Each item's key uses the item's own style when that style
    ''' exists, else the form's style, and is built without a unique ID so it matches the deletion
    ''' list; matched items are tagged with this plan as parent and with their key. Returns Nothing
    ''' rather than an empty label when no item matches.
    ''' </summary>
    Public Function returnDeleted(vp As clsARDViewport) As clsLabelUndelete
        Dim mylabel As New clsLabelUndelete
        Dim plotstyle1 As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboStyle.text)
        Dim heading, key As String

        heading = GETTEXT(-9999, "Slopes") & " " & txtsdescription.text
        mylabel.deleteHeading = heading
        For Each pt As clsPlotItemRandomSlope0 In listofitems
            Dim l0 As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(pt.plotstyle)
            Dim l1 As clsPlotDrawAllItems
            If l0 IsNot Nothing Then
                l1 = l0
            Else
                l1 = plotstyle1
            End If
            Dim plan As clsDictionaryDraw = createLabelPlanObjectKey(l1, pt.number, vp)
            key = plan.makeLookUpKeyNoitemUniqueID
            If zdat.labelsdelete.hasKey(key) Then
                pt.parent = Me
                pt.deleteKey = key
                mylabel.undeletes.Add(pt)

            End If

        Next
        If mylabel.undeletes.Count > 0 Then
            Return mylabel
        Else
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' Splits on "|" and assigns the pieces to formVar by position, recomputing each value. A
    ''' record with fewer pieces than formVar leaves the trailing values unchanged: with 3 pieces
    ''' only entries 0 to 2 are set. Pieces beyond the end of formVar are ignored.
    ''' </summary>
    Public Sub breakstringIOBJ(data As String) Implements IObjectPlan.breakstringIOBJ
        Dim bits() As String = Split(data, "|")
        Dim j As Integer

        For j = 0 To formVar.Count - 1
            If j > UBound(bits) Then
            Else
                formVar(j).text = bits(j)
                formVar(j).computeValue(0)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Empty body: it leaves listofitems untouched; deleteEntry removes an item by its number.
    ''' </summary>
    Public Sub deleteitemIOBJ(itemnum As Integer) Implements IObjectPlan.deleteitemIOBJ

    End Sub

    Private _itemID As Integer
    Public Property itemIDIOBJ As Integer Implements IObjectPlan.itemIDIOBJ
        Get
            Return _itemID
        End Get
        Set(value As Integer)
            _itemID = value
        End Set
    End Property

    ''' <summary>
    ''' Caption for this plan in lists: the text from GETTEXT for "Random Slopes" followed by the
    ''' description.
    ''' </summary>
    Public Function makeformstringIOBJ() As String Implements IObjectPlan.makeformstringIOBJ
        Dim us As String

        us = GETTEXT(-9999, "Random Slopes") & " " & txtsdescription.text

        makeformstringIOBJ = us
    End Function

    Public Function makestringIOBJ() As String Implements IObjectPlan.makestringIOBJ
        Dim tv As New System.Text.StringBuilder
        tv.Append(2)
        tv.Append("/*\")

        For Each item As clsDataStorage In formVar
            appendItem(tv, item.text)
        Next

        makestringIOBJ = tv.ToString
    End Function

    Public Sub readIOBJ(specifiedfile As String) Implements IObjectPlan.readIOBJ
        Dim thedata() As String

        thedata = IO.File.ReadAllLines(specifiedfile)
        readIOBJ(thedata)

    End Sub

    Public Sub readIOBJ(data() As String) Implements IObjectPlan.readIOBJ
        listofitems.Clear()
        Dim bits() As String
        Dim pt As clsPlotItemRandomSlope0

        For t = 1 To UBound(data)
            bits = Split(data(t), "/*\")

            Select Case bits(0)
                Case 2
                    breakstringIOBJ(bits(1))
                Case 3
                    pt = New clsPlotItemRandomSlope0
                    listofitems.Add(pt)
                    pt.breakstring(bits(1))
                Case 4
                    scaling.breakstring(bits(1))

            End Select
        Next

    End Sub
    ''' <summary>
    ''' Redraws a single item in one given viewport at scale 1 with singlepoint set, using the
    ''' form's style and surface as defaults.
    ''' </summary>
    Public Sub redrawtemp(pt As clsPlotItemRandomSlope0, thecache As clsAutocadEntities, vp As clsARDViewport, update As Boolean)
        Dim varvps As New List(Of clsARDViewport)
        varvps.Add(vp)
        Dim varPoints As New List(Of clsPlotItemRandomSlope0)
        varPoints.Add(pt)
        Dim varlabels As List(Of IlabelsPlot)

        Dim stylep1 As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboStyle.text)
        Dim i As Integer = zdat.mysurface.findSurface(cboSurface1.text)
        varlabels = createLabelsPlot(varPoints, i, stylep1)

        redrawIOBJ(varvps, 1, update, False, varlabels, True)
    End Sub
    ''' <summary>
    ''' Redraws all items. When the plan is deleted an empty list is passed, so redrawIOBJ draws no
    ''' labels but still runs its viewport and layer steps.
    ''' </summary>
    Public Sub redraw(vp As List(Of clsARDViewport), scale As Double, updateflag As Boolean, removeEdits As Boolean)
        Dim specifiedList As List(Of IlabelsPlot)
        If deleted.text = "1" Then
            specifiedList = New List(Of IlabelsPlot)
        Else

            Dim i As Integer = zdat.mysurface.findSurface(cboSurface1.text)
            Dim stylep1 As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboStyle.text)

            specifiedList = createLabelsPlot(listofitems, i, stylep1)
        End If
        If logIsOn Then logmessage("Slope Redraw", "ALL")
        redrawIOBJ(vp, scale, updateflag, removeEdits, specifiedList, False)

    End Sub
    ''' <summary>
    ''' For each viewport of the scaffold: set it up (with a fixed tag when singlepoint, with an
    ''' empty one otherwise), draw each label with a key naming this plan, its style and item
    ''' number, then copy layers and plot to that viewport. In paper space the scaffold's current
    ''' layer list is frozen in the layout and saved under this plan's id and the viewport's GUID.
    ''' Model space is plotted once after the loop, and the drawing update runs only when updateflag
    ''' is set.
    ''' </summary>
    Public Sub redrawIOBJ(vp As List(Of clsARDViewport), scale As Double, updateflag As Boolean, removeEdits As Boolean, specifiedList As List(Of IlabelsPlot), singlepoint As Boolean) Implements IObjectPlan.redrawIOBJ

        Dim plotst As New clsScaffoldforObjects
        plotst.initialise(vp)
        plotst.partialKeyClass = Me
        Dim stylep1 As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboStyle.text)
        Dim i As Integer = zdat.mysurface.findSurface(cboSurface1.text)
        Dim lineSettings As New RoadsDrainsCommunicator.clsPlotSettings99
        Dim mydata As New clsDataHolder
        Dim deletethis As Boolean = singlepoint
        Dim myLabels As List(Of IlabelsPlot) = specifiedList
        ' myLabels refers to the same list as specifiedList, so when deleted the caller's list
        ' itself is emptied.
        If deleted.text = "1" Then myLabels.Clear()
        Dim mykey As clsDictionaryDraw
        Dim scalef As Double = scaling.returnScale()

        For Each vpo In plotst.vp
            If deletethis Then
                plotst.setupvp(vpo, "aefasergf678", mydata)
            Else
                plotst.setupvp(vpo, "", mydata)
            End If
            For Each item In myLabels
                ' Each label must be a clsRandomSlopesPlot, as createLabelsPlot produces; any
                ' other IlabelsPlot makes DirectCast throw.
                Dim core As clsRandomSlopesPlot = DirectCast(item, clsRandomSlopesPlot)

                mykey = createLabelPlanObjectKey(core.plotstyle, core.number, vpo)
                plotst.draw(item, vpo, scalef, removeEdits, lineSettings, Nothing, mykey, True)
                ' Cleared after every label so that slope-line data left on the style object does
                ' not carry over to the next label drawn with it.
                core.plotstyle.clearSlopeLine()
            Next

            plotst.cloneLayers(vpo)
            plotst.plottoVP()
            If plotst.ISpAPER Then
                Dim us As List(Of String) = readVPLayers(vpo.csdInternlVPGUID, itemIDIOBJ)
                clsACW.freezeLayerInLayout(plotst.currentlist, vpo.LayoutName10, vpo.viewPortHandle6)
                saveVPLayers(vpo.csdInternlVPGUID, plotst.currentlist, itemIDIOBJ)
            End If
        Next
        plotst.plottomodelspace()
        If updateflag Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If
    End Sub
    ''' <summary>
    ''' Writes one layer name per line (each matched pair's oldName) to the ObjectPlans folder under
    ''' the name &lt;id&gt;_&lt;guid&gt;; for example id 12 and GUID G give the file "12_G". Each
    ''' paper-space redraw overwrites it.
    ''' </summary>
    Sub saveVPLayers(guid As String, layers As List(Of clsMatchedStrings), itemIDIOBJ As Integer)
        Dim path As String = pbFixed(zdat.filePaths.datafolder) & "ObjectPlans\"
        path = path & itemIDIOBJ.ToString & "_" & guid
        Dim thedata As New List(Of String)
        For Each item As clsMatchedStrings In layers
            thedata.Add(item.oldName)
        Next
        IO.File.WriteAllLines(path, thedata.ToArray)

    End Sub
    ''' <summary>
    ''' Reads the file written by saveVPLayers; returns an empty list when it does not exist, as
    ''' before the first paper-space draw for that viewport.
    ''' </summary>
    Function readVPLayers(guid As String, itemIDIOBJ As Integer) As List(Of String)

        Dim path As String = pbFixed(zdat.filePaths.datafolder) & "ObjectPlans\"
        path = path & itemIDIOBJ.ToString & "_" & guid

        If Not PBFileExists(path) Then Return New List(Of String)
        Dim values() As String = IO.File.ReadAllLines(path)
        Dim us As New List(Of String)
        us.AddRange(values)
        Return us

    End Function
    ''' <summary>
    ''' Converts stored items to drawable labels. Each item's own style is used when
    ''' zdat.localPlotItems finds it, else plotstyledefault; an item with neither is skipped, so the
    ''' result can be shorter than datalist. Every label gets the same surface number, and its
    ''' derived values are computed after the coordinates, texts and style are copied.
    ''' </summary>
    Public Function createLabelsPlot(datalist As List(Of clsPlotItemRandomSlope0), surfNo As Integer, plotstyledefault As clsPlotDrawAllItems) As List(Of IlabelsPlot)

        Dim stylep1 As clsPlotDrawAllItems
        Dim newpt As clsRandomSlopesPlot
        Dim myLabels As New List(Of IlabelsPlot)
        For Each item As clsPlotItemRandomSlope0 In datalist
            Dim l0 As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(item.plotstyle)
            If l0 Is Nothing Then
                stylep1 = plotstyledefault
            Else
                stylep1 = l0
            End If
            If stylep1 Is Nothing Then

            Else
                newpt = New clsRandomSlopesPlot
                With newpt
                    .surf1 = surfNo
                    .x = item.x
                    .y = item.y
                    .x2 = item.x2
                    .y2 = item.y2
                    .text1 = item.text1
                    .text2 = item.text2
                    .plotstyle = stylep1
                    .number = item.number
                End With
                myLabels.Add(newpt)
                newpt.computeDerivedValues()
            End If
        Next

        Return myLabels
    End Function

    ''' <summary>
    ''' Draws one item into a single newly constructed viewport at scale 1 with the drawing update
    ''' on; addnewpt calls it right after storing the item.
    ''' </summary>
    Sub redraw(newpt As clsPlotItemRandomSlope0)
        Dim varPoints As New List(Of clsPlotItemRandomSlope0)
        varPoints.Add(newpt)
        Dim varlabels As List(Of IlabelsPlot)
        Dim stylep1 As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboStyle.text)
        Dim i As Integer = zdat.mysurface.findSurface(cboSurface1.text)

        varlabels = createLabelsPlot(varPoints, i, stylep1)
        Dim vps As New List(Of clsARDViewport)
        Dim jvp As New clsARDViewport()
        vps.Add(jvp)
        redrawIOBJ(vps, 1, True, False, varlabels, True)

    End Sub
    ''' <summary>
    ''' Creates an item from two points, stamps it with the current scale and form style, and
    ''' numbers it one above lastNo. Val of an empty lastNo is 0, so the first item gets 1; with
    ''' lastNo "7" the next item gets 8. Nothing here lowers lastNo, so numbers are not reused after
    ''' deleteEntry.
    ''' </summary>
    Sub addnewpt(x1 As Double, y1 As Double, x2 As Double, y2 As Double)
        Dim newpt As clsPlotItemRandomSlope0


        newpt = createPoint(x1, y1, x2, y2)
        newpt.scale = scaling.returnScale
        newpt.plotstyle = cboStyle.text
        lastNo.text = Val(lastNo.text) + 1
        newpt.number = CInt(lastNo.text)
        listofitems.Add(newpt)
        redraw(newpt)


    End Sub
    ''' <summary>
    ''' Builds the dictionary key for one label of this plan: object type 5 (the value fidIOBJ
    ''' returns), this plan's id, the style's id only when a style is given, the viewport entries
    ''' and the item number. PartialKey passes item number 0 and no style.
    ''' </summary>
    Function createLabelPlanObjectKey(plotstyle As clsPlotDrawAllItems, pointno As Integer, vp As clsARDViewport) As clsDictionaryDraw
        Dim key As New clsDictionaryDraw(DictionaryDraw.planLabels16)
        key._planObjectType4.text = 5
        key._ObjectPlanListID8.text = itemIDIOBJ
        If plotstyle IsNot Nothing Then key.labelStyleID12 = plotstyle.internalID
        clsACW.addvpentries(vp, key)
        key._randomLabelItemNumber21.text = pointno
        Return key
    End Function
    ''' <summary>
    ''' Loads one label's values into the style's plot variables after clearing the old ones. Depth,
    ''' cut and fill all receive level1 minus level2. Slope is given as a percentage and as 1 in N:
    ''' slope 0.05 gives 5 and 20. A zero slope gives "Flat", which avoids dividing by zero.
    ''' </summary>
    Sub addValuesForPlotting(plotstyle As clsPlotDrawAllItems, x As Double, y As Double, level1 As Double, level2 As Double, slope As Double, slopebear As Double, text1 As String, text2 As String, chainage As Double, offset As Double)

        With plotstyle
            .clearData()
            .addToPlotVarDouble("plsX1", x)
            .addToPlotVarDouble("plsY2", y)
            .addToPlotVarDouble("plslevel3", level1)
            .addToPlotVarDouble("plslevel4", level2)
            .addToPlotVarDouble("plsdepth5", level1 - level2)
            .addToPlotVarDouble("pls-cut-6", level1 - level2)
            .addToPlotVarDouble("pls-fill-7", level1 - level2)
            .addToPlotVarDouble("plsSlope%-8", slope * 100)

            If slope = 0 Then
                .addToPlotVarString("plsSlope1in-9", "Flat")
            Else
                .addToPlotVarDouble("plsSlope1in-9", 1 / slope)
            End If
            .addToPlotVarString("plText1", text1)
            .addToPlotVarString("plText2", text2)
            .addToPlotVarString("plBlank", "")

            .addToPlotVarDouble("plsSlopeBear-10", slopebear)
            .addToPlotVarDouble("plALCH", chainage)
            .addToPlotVarDouble("plALOFF", offset)
        End With
    End Sub
    ''' <summary>
    ''' Only sets the two points; number, scale and style are set by the caller, as addnewpt does.
    ''' </summary>
    Function createPoint(x1 As Double, y1 As Double, x2 As Double, y2 As Double) As clsPlotItemRandomSlope0
        Dim newpt As New clsPlotItemRandomSlope0

        newpt.x = x1
        newpt.y = y1
        newpt.x2 = x2
        newpt.y2 = y2
        createPoint = newpt
    End Function

    ''' <summary>
    ''' Empty body: a single item is redrawn through redraw(newpt) or redrawtemp.
    ''' </summary>
    Public Sub redrawOneIOBJ(itemnum As Integer) Implements IObjectPlan.redrawOneIOBJ

    End Sub

    ''' <summary>
    ''' Writes the layout readIOBJ expects: the file id 5 first, then the tag-2 form record, the
    ''' tag-4 scaling record and one tag-3 line per item in list order. A blank or whitespace-only
    ''' path falls back to objectfilename, which may assign a new plan id.
    ''' </summary>
    Public Sub writeIOBJ(specifiedfile As String) Implements IObjectPlan.writeIOBJ
        Dim thedata As New List(Of String)


        thedata.Add(fidIOBJ)
        thedata.Add(makestringIOBJ)
        thedata.Add(4 & "/*\" & scaling.makeString)
        For Each pt As clsPlotItemRandomSlope0 In listofitems
            thedata.Add(3 & "/*\" & pt.makeardstring)
        Next
        Dim samplefilename As String

        If Trim(specifiedfile) <> "" Then
            samplefilename = specifiedfile
        Else
            samplefilename = objectfilename()
        End If

        IO.File.WriteAllLines(samplefilename, thedata.ToArray)
    End Sub

    ''' <summary>
    ''' Builds the name &lt;id&gt;.objplan in the ObjectPlans folder; for example id 12 gives
    ''' 12.objplan. An id of 0 means none has been assigned yet, so a new one is taken and stored
    ''' before the name is built.
    ''' </summary>
    Public Function objectfilename() As String
        Dim sf As String

        sf = pbFixed(zdat.filePaths.datafolder) & "ObjectPlans\"
        If itemIDIOBJ = 0 Then itemIDIOBJ = getNextPlotItemID()
        sf = sf & itemIDIOBJ & ".objplan"

        Return sf
    End Function

    Public Function fidIOBJ() As Integer Implements IObjectPlan.fidIOBJ
        Return 5
    End Function
    ''' <summary>
    ''' Linear search by item number, not by list index; returns Nothing when no item has that
    ''' number.
    ''' </summary>
    Function returnEntry(number As Integer) As clsPlotItemRandomSlope0
        For Each item As clsPlotItemRandomSlope0 In listofitems
            If item.number = number Then Return item
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Removes the first item with that number; an unknown number does nothing.
    ''' </summary>
    Sub deleteEntry(number As Integer)
        Dim pt As clsPlotItemRandomSlope0 = Nothing

        For Each item As clsPlotItemRandomSlope0 In listofitems
            If item.number = number Then
                pt = item
                Exit For
            End If
        Next
        If pt Is Nothing Then
        Else
            listofitems.Remove(pt)
        End If

    End Sub
    ''' <summary>
    ''' Returns the list index, not the item number, of the item whose first point is closest to (x,
    ''' y), skipping items whose label key is in the deleted set. If the list is empty or every item
    ''' is skipped, joinno stays 0, so 0 is returned in those cases too.
    ''' </summary>
    Function findnearest(x As Double, y As Double) As Integer
        Dim lowestd As Double = 1.0E+30
        Dim newd As Double
        Dim joinno As Integer

        For j = 0 To listofitems.Count - 1
            Dim key As clsDictionaryDraw = createLabelPlanObjectKey(Nothing, listofitems(j).number, Nothing)
            Dim lkey As String = key.makeLookUpKeyNoitemUniqueID
            If zdat.labelsdelete.delete.Contains(lkey) Then Continue For

            newd = myUtility.distance(x, y, listofitems.Item(j).x, listofitems.Item(j).y)
            If newd < lowestd Then
                lowestd = newd
                joinno = j

            End If
        Next
        findnearest = joinno

    End Function
    ''' <summary>
    ''' Uses the item's position in listofitems as the grid row index, so the grid rows must follow
    ''' list order. The current cell moves only when the row's first cell is visible, and any
    ''' exception from setting it is ignored.
    ''' </summary>
    Sub setInitialRow(flex As DataGridView, pointno As Integer)
        Dim j As Integer = -1
        For Each item As clsPlotItemRandomSlope0 In listofitems
            j = j + 1
            If item.number = pointno Then
                If flex.Rows(j).Cells(0).Visible Then
                    Try   'can happen that rows(j) cannot be set as current row?
                        flex.CurrentCell = flex.Rows(j).Cells(0)
                    Catch ex As Exception

                    End Try

                End If
                Exit For
            End If
        Next


    End Sub

    ''' <summary>
    ''' Key shared by all labels of this plan in a viewport: no style and item number 0.
    ''' </summary>
    Public Function PartialKey(vp As clsARDViewport, dataholder As clsDataHolder) As clsDictionaryDraw Implements IPartialKey.PartialKey
        Return createLabelPlanObjectKey(Nothing, 0, vp)
    End Function

    ''' <summary>
    ''' Marks a duplicated plan by appending " Copy" to its description.
    ''' </summary>
    Public Sub addCopyToDescriptionIOBJ() Implements IObjectPlan.addCopyToDescriptionIOBJ
        txtsdescription.text = txtsdescription.text & " Copy"
    End Sub

    ''' <summary>
    ''' The plan counts as deleted only when the stored flag text is "1"; any other text, including
    ''' empty, counts as not deleted.
    ''' </summary>
    Public Function isdeletedIOBJ() As Boolean Implements IObjectPlan.isdeletedIOBJ
        If deleted.text = "1" Then
            Return True
        Else
            Return False
        End If
    End Function
End Class

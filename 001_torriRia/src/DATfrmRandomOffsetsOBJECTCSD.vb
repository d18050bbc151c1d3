' Stores one object-offsets label set: header settings held as clsDataStorage fields in formVar,
' and one DATfrmRandomOffsetsOBJECTCSDFLEX row per picked point in gridVar. Rows are added with
' addEntry, found by index or item number, and removed either softly (ideleted set to "1") or by
' rebuilding the list. Persistence is positional: makestring writes the header and then every row,
' and breakstring and breakGrid refill fields in the same order, so the Add order in New fixes the
' stored layout. For drawing, draw turns each live row into a clsObjectPlotVariables through
' createPlotVariable, sampling two surfaces and an alignment at the row's XY, and hands the list
' to clsScaffoldPlot.
Option Compare Text
Imports torriRia.modStandardRoutines
Imports torriRia.modEnums
Imports torriRia.modUtilStandard
Public Class DATfrmRandomOffsetsOBJECTCSD
    Implements ITreeViewData
    ''' <summary>
    ''' Header fields in the exact order they are written and read back; makestring, breakstring and
    ''' compare all walk this list by position.
    ''' </summary>
    Public formVar As New List(Of clsDataStorage)
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage
    Public _objectPlanItemID As clsDataStorage

    ''' <summary>
    ''' Point rows, including soft-deleted ones, which stay in the list and are still saved but are
    ''' skipped by findNearestEntry and draw.
    ''' </summary>
    Public gridVar As New List(Of DATfrmRandomOffsetsOBJECTCSDFLEX)


    Public cboALignment As clsDataStorage
    Public cboStyle As clsDataStorage
    Public cboSurface1 As clsDataStorage
    Public cboSUrfcae2 As clsDataStorage
    ''' <summary>
    ''' scale at which item is created -might be useful later
    ''' </summary>
    ''' <remarks></remarks>
    Public txtdCreatedScale As clsDataStorage
    Public cboScale As clsDataStorage
    Public chkAppend As clsDataStorage
    ''' <summary>
    ''' Default plotting options for scale
    ''' </summary>
    ''' <remarks></remarks>
    Public cboScaleOption As clsDataStorage
    ''' <summary>
    ''' name of item
    ''' </summary>
    ''' <remarks></remarks>
    Public txtsdescription As clsDataStorage
    Public chkAutoZoom As clsDataStorage
    Public txtDWindowSize As clsDataStorage
    ''' <summary>
    ''' Last item number handed out by addEntry; it is part of formVar, so numbering carries on
    ''' after a save and reload.
    ''' </summary>
    Public txtICounter As clsDataStorage

    ''' <summary>
    ''' Returns the gridVar index (not the item number) of the live row closest to the pick point,
    ''' or -1 when the list is empty or every row is soft-deleted.
    ''' </summary>
    Function findNearestEntry(pickx As Double, picky As Double) As Integer
        'run through this list
        findNearestEntry = -1
        ' Sentinel larger than any real distance, so the first live row always wins the first
        ' comparison.
        Dim deltaXY As Double = 1.0E+30
        Dim delta As Double
        Dim i As Integer
        For i = 0 To gridVar.Count - 1
            With gridVar.Item(i)
                If .ideleted.text <> "1" Then
                    delta = myutilities.distance(pickx, picky, .txtX1.Value, .txtY1.Value)
                    ' Strict less-than keeps the earlier row when two rows are equally close.
                    If delta < deltaXY Then
                        deltaXY = delta
                        findNearestEntry = i
                    End If
                End If
            End With
        Next
    End Function

    ''' <summary>
    ''' With hardDelete, rebuilds gridVar without every row carrying that item number and returns
    ''' the last one removed, or Nothing if none matched; otherwise marks matches deleted and always
    ''' returns Nothing.
    ''' </summary>
    Function deletePointByNumber(entryNumber As Integer, hardDelete As Boolean) As DATfrmRandomOffsetsOBJECTCSDFLEX
        Dim res As DATfrmRandomOffsetsOBJECTCSDFLEX = Nothing

        If hardDelete Then
            Dim newlist As New List(Of DATfrmRandomOffsetsOBJECTCSDFLEX)
            For Each tmp In gridVar
                ' Val reads non-numeric or blank text as 0, so such rows match an entryNumber of
                ' 0.
                If Val(tmp.txtItemNo.text) = entryNumber Then
                    res = tmp
                Else
                    newlist.Add(tmp)
                End If
            Next

            gridVar = newlist
            Return res
        End If
        ' Soft delete keeps the row in gridVar, so it is still written by makestring and can still
        ' be found by findEntryByNumber.
        For Each tmp In gridVar
            If Val(tmp.txtItemNo.text) = entryNumber Then
                tmp.ideleted.text = "1"
            End If
        Next
        Return Nothing

    End Function

    ''' <summary>
    ''' Builds a square box of side 2*offset centred on the row's point, e.g. a point at (100, 200)
    ''' with offset 5 gives corners (95, 195) and (105, 205); Nothing when the item number is not
    ''' found.
    ''' </summary>
    Function findzoomRange(entryNo As Integer, offset As Double) As clsMaxMinXY
        Dim tmp As DATfrmRandomOffsetsOBJECTCSDFLEX = findEntryByNumber(entryNo)
        If tmp Is Nothing Then Return Nothing
        findzoomRange = New clsMaxMinXY
        findzoomRange.checkPt(tmp.txtX1.Value - offset, tmp.txtY1.Value - offset)
        findzoomRange.checkPt(tmp.txtX1.Value + offset, tmp.txtY1.Value + offset)

    End Function
    ''' <summary>
    ''' Returns the first row with a matching item number, soft-deleted or not, or Nothing when
    ''' there is none.
    ''' </summary>
    Function findEntryByNumber(entryNo As Integer) As DATfrmRandomOffsetsOBJECTCSDFLEX
        For Each tmp In gridVar
            If entryNo = tmp.txtItemNo.text Then Return (tmp)
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Raises the counter and stamps the new row with it, e.g. a counter of 7 yields item 8 and
    ''' stores 8; numbers freed by deletion are not reused.
    ''' </summary>
    Function addEntry(x As Double, y As Double) As DATfrmRandomOffsetsOBJECTCSDFLEX
        Dim iCountergrid As Integer = txtICounter.Value + 1
        txtICounter.setTextAndCompute(iCountergrid, iCountergrid)
        Dim retype As New DATfrmRandomOffsetsOBJECTCSDFLEX
        retype.txtItemNo.setTextAndCompute(iCountergrid, iCountergrid)

        retype.txtX1.setTextAndCompute(x, x)
        retype.txtY1.setTextAndCompute(y, y)
        retype.ideleted.text = "0"
        gridVar.Add(retype)
        Return retype
    End Function
    ''' <summary>
    ''' The set-level cboStyle text is the default that createPlotVariable falls back to when a
    ''' row's own style is not found.
    ''' </summary>
    Function returnDefaultLabelStyle() As String Implements ITreeViewData.returnDefaultLabelStyle
        Return cboStyle.text
    End Function
    Function zCalculatedFromXY() As Boolean Implements ITreeViewData.zCalculatedFromXY
        Return True
    End Function

    Property objectPlanItemID As String Implements ITreeViewData.objectPlanItemID
        Get
            Return _objectPlanItemID.text

        End Get
        Set(value As String)
            _objectPlanItemID.text = value
        End Set
    End Property
    ''' <summary>
    ''' Builds the scale only from this set's cboScale and cboScaleOption; the data argument is not
    ''' read.
    ''' </summary>
    Function findscale(data As clsObjectPlanDataCollection) As clsLabelsCanoScale Implements ITreeViewData.findscale
        findscale = New clsLabelsCanoScale
        findscale.cboScale = Me.cboScale.text
        findscale.cboScaleOption = Me.cboScaleOption.text

    End Function
    ''' <summary>
    ''' Resolves the style, scale, surfaces and alignment once, then builds plot variables either
    ''' for the one row in data.singleDataItem or for every live row, and draws them only when
    ''' model-space drawing is requested and at least one row was built.
    ''' </summary>
    Function draw(data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.draw
        Dim plotList As New List(Of clsObjectPlotVariables)
        Dim ovar As clsObjectPlotVariables

        Dim mystyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboStyle.text)
        Dim scaling As Double
        Dim labelScale As New clsLabelsCanoScale
        labelScale.cboScale = cboScale.text
        labelScale.cboScaleOption = cboScaleOption.text
        ' One scale factor is shared by every row's label in this draw.
        scaling = labelScale.returnScale
        Dim alignNo As Integer = myalign.findalignbyGUID(cboALignment.text)
        'code here to find alignment number
        Dim surfNo As Integer
        Dim surfNo2 As Integer
        Dim algNO As Integer

        ' Surfaces are looked up by their combo text once here, not per row; the resulting numbers
        ' are passed to createPlotVariable.
        surfNo = zdat.mysurface.findSurface(cboSurface1.text)
        surfNo2 = zdat.mysurface.findSurface(cboSUrfcae2.text)
        algNO = myalign.findAlignment(cboALignment.text)

        Dim singleRow As DATfrmRandomOffsetsOBJECTCSDFLEX
        ' Nothing is built or drawn unless the caller asks for an update from the form.
        If data.updateFromForm Then
            If data.singleItemDraw Then
                singleRow = data.singleDataItem
                ovar = createPlotVariable(singleRow, mystyle, scaling, surfNo, surfNo2, algNO)
                plotList.Add(ovar)
            Else
                For Each row In gridVar
                    If row.ideleted.text <> "1" Then
                        ovar = createPlotVariable(row, mystyle, scaling, surfNo, surfNo2, algNO)
                        plotList.Add(ovar)
                    End If
                Next
            End If
            If data.drawToModelSpace AndAlso plotList.Count > 0 Then
                Dim lAent As clsAutocadEntities = Nothing
                Dim dictDraw = plotList.Item(0).dictDraw
                'do not call function here that deletes all entites - we CAN NOT delete all polylines in drawing

                lAent = zdat.dictionaryData.returnENtities("_MODEL_", "", False)

                ' The partial key is taken from the first row's dictionary object; every row gets
                ' the same dictionary type in createPlotVariable.
                Dim key As String = dictDraw.makePartialKey
                'now draw the data
                Dim sp As New clsScaffoldPlot

                sp.drawOjectLabels(plotList, data.drawToModelSpace, data.singleItemDraw, key)

            End If
        End If
    End Function
    ''' <summary>
    ''' Fills one label's plot variables from a row: its XY, its style, surface levels, their
    ''' difference, slope figures, item number, two free texts and chainage and offset along the
    ''' chosen alignment, all stored under fixed key names.
    ''' </summary>
    Function createPlotVariable(data As DATfrmRandomOffsetsOBJECTCSDFLEX, defaultStyle As clsPlotDrawAllItems, scaling As Double, surfno1 As Integer, surfNo2 As Integer, alignNo As Integer) As clsObjectPlotVariables
        createPlotVariable = New clsObjectPlotVariables
        Dim myStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(data.cboFlexStyle.text)
        'variables to plot
        With createPlotVariable
            .scale = scaling
            .x1 = data.txtX1.Value
            .y1 = data.txtY1.Value
            .rotate = 0.0#

            ' A row style that cannot be found by name falls back to the set's default style.
            If myStyle Is Nothing Then
                .labelStyle = defaultStyle
            Else
                .labelStyle = myStyle
            End If

            Dim dictDraw As New clsDictDATfrmRandomLabelsOBJECTCSD3049
            .dictDraw = dictDraw

            Dim localVar As New clsPlotDrawAllItems
            With localVar
                .addToPlotVarDouble("plsX1", createPlotVariable.x1)
                .addToPlotVarDouble("plsY2", createPlotVariable.y1)
                'get information that cannot be calculated for case 3049 in the dictionary
                'as it is dates/level data that cannot be calculated from points

                'we start with levels first
                Dim dLevel As Double = 0.0#
                Dim dlevel2 As Double = 0.0#
                ' Levels are read from both surfaces at the row's XY; the first surface also
                ' supplies the slope below.
                dLevel = zdat.mysurface.getHeight(surfno1, createPlotVariable.x1, createPlotVariable.y1)
                .addToPlotVarDouble("plslevel3", dLevel)
                dlevel2 = zdat.mysurface.getHeight(surfNo2, createPlotVariable.x1, createPlotVariable.y1)
                .addToPlotVarDouble("plslevel4", dlevel2)
                'and then slope - slope can only be computed with respect to x and y using a surface
                Dim slopeData As clsSurfaceSlope = zdat.mysurface.getSlope(surfno1, createPlotVariable.x1, createPlotVariable.y1)
                ' A blank slope object stands in when the surface returns none, so the slope keys
                ' below are still written.
                If slopeData Is Nothing Then slopeData = New clsSurfaceSlope
                ' The same level difference is stored under the depth, cut and fill keys, e.g.
                ' levels 12.5 and 10.0 give 2.5 in all three.
                .addToPlotVarDouble("plsdepth5", dLevel - dlevel2)
                .addToPlotVarDouble("pls-cut-6", dLevel - dlevel2)
                .addToPlotVarDouble("pls-fill-7", dLevel - dlevel2)

                .addToPlotVarInteger("plItem", data.txtItemNo.Value)

                ' Slope is stored as a percentage and as "1 in n", e.g. a slopeCal of 0.05 gives 5
                ' and 20; a zero slope writes the text Flat instead of dividing by zero.
                .addToPlotVarDouble("plsSlope%-8", slopeData.slopeCal * 100)
                If slopeData.slopeCal = 0 Then
                    .addToPlotVarString("plsSlope1in-9", "Flat")
                Else
                    .addToPlotVarDouble("plsSlope1in-9", 1.0# / slopeData.slopeCal)
                End If
                .addToPlotVarString("plText1", data.txtstext1.text)
                .addToPlotVarString("plText2", data.txtsText2.text)

                Dim alignChain As Double
                Dim alignOffset As Double
                Dim alignLevel As Double
                ' stationOffset fills the three ByRef values; only chainage and offset are added
                ' to the plot variables.
                myalign.stationOffset(alignNo, createPlotVariable.x1, createPlotVariable.y1, _
                                           alignChain, alignOffset, alignLevel)
                .addToPlotVarDouble("plALCH", alignChain)
                .addToPlotVarDouble("plALOFF", alignOffset)

                .addToPlotVarString("plALName", cboALignment.text)

                .addToPlotVarString("plBlank", "")
                .addToPlotVarDouble("plsSlopeBear-10", slopeData.textangle)

            End With

            ' Only the plotVar collection is carried over to the result; the helper object is then
            ' released.
            createPlotVariable.plotVar = localVar.plotVar

            localVar = Nothing
        End With

    End Function

    ''' <summary>
    ''' Grip editing is not handled for this type; it always reports False.
    ''' </summary>
    Function gripEdit(x As Double, y As Double, data As clsDictionaryDraw, myobj As List(Of clsMyObjectCollection),
                  thecache As clsAutocadEntities, vp As clsARDViewport, entity As RoadsDrainsCommunicator.clsAutocadEntityReturn) As Boolean Implements ITreeViewData.gripEdit
        Return False
    End Function

    Function deleteUserItems(data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.deleteUserItems
        Return False
    End Function

    Function deleteDrawEntities(data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.deleteDrawEntities
        Return False
    End Function

    Function description() As String Implements ITreeViewData.description
        Return txtsdescription.text
    End Function

    ''' <summary>
    ''' No tree node is kept; the getter always returns Nothing and the setter discards the value.
    ''' </summary>
    Public Property node As Windows.Forms.TreeNode Implements ITreeViewData.node
        Get
            Return Nothing
        End Get
        Set(value As Windows.Forms.TreeNode)
        End Set
    End Property

    Private Property FID1 As Integer Implements ITreeViewData.FID
        Get
            Return fid()
        End Get
        Set(value As Integer)

        End Set
    End Property

    ''' <summary>
    ''' The order of the Add calls below is the stored field order, so inserting or moving a field
    ''' changes how existing saved lines are read.
    ''' </summary>
    Public Sub New()
        ' The TYPE field carries fid (3058), so a stored header line records which class wrote it.
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        dataType.text = fid()
        formVar.Add(dataType)


        GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(GUID)

        _objectPlanItemID = New clsDataStorage("objectPlanItemID", "", controltype.nonformItem)
        formVar.Add(_objectPlanItemID)

        cboALignment = New clsDataStorage("cboALignment", "", controltype.combo, comboSpecial.align7)
        formVar.Add(cboALignment)

        cboStyle = New clsDataStorage("cboStyle", "", controltype.combo, comboSpecial.labelStyleSurfaces29)
        formVar.Add(cboStyle)

        cboSurface1 = New clsDataStorage("cboSurface1", "", controltype.combo, comboSpecial.surfaces8)
        formVar.Add(cboSurface1)

        cboSUrfcae2 = New clsDataStorage("cboSUrfcae2", "", controltype.combo, comboSpecial.surfaces8)
        formVar.Add(cboSUrfcae2)

        txtdCreatedScale = New clsDataStorage("txtdCreatedScale", "", controltype.textbox)
        formVar.Add(txtdCreatedScale)

        cboScale = New clsDataStorage("cboScale", "", controltype.combo, comboSpecial.scaleValues52)
        formVar.Add(cboScale)

        chkAppend = New clsDataStorage("chkAppend", "", controltype.check)
        formVar.Add(chkAppend)

        cboScaleOption = New clsDataStorage("cboScaleOption", "", controltype.combo, comboSpecial.scaleOptions51)
        formVar.Add(cboScaleOption)

        txtsdescription = New clsDataStorage("txtsdescription", "", controltype.textbox)
        formVar.Add(txtsdescription)

        chkAutoZoom = New clsDataStorage("chkAutoZoom", "", controltype.check)
        formVar.Add(chkAutoZoom)

        txtDWindowSize = New clsDataStorage("txtDWindowSize", "", controltype.textbox)
        formVar.Add(txtDWindowSize)

        txtICounter = New clsDataStorage("txtICounter", "", controltype.nonformItem)
        formVar.Add(txtICounter)

    End Sub
    Function makestring() As String
        ' A GUID is created on first save and then kept, giving the set a stable identity across
        ' later saves.
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If
        Dim storevar As New Text.StringBuilder
        For Each avar In formVar
            appendItem(storevar, avar.text)
        Next
        Return storevar.ToString
    End Function
    Sub breakstring(data As String)
        ' Expects the fields of one stored line separated by "|".
        Dim avar As String() = Split(data, "|")
        breakstring(avar)
    End Sub
    ''' <summary>
    ''' Assigns fields by position; a short array leaves the later fields at their current values
    ''' and extra entries are ignored.
    ''' </summary>
    Sub breakstring(avar As String())
        For i = 0 To formVar.Count - 1
            If i <= UBound(avar) Then
                formVar.Item(i).text = avar(i)
                formVar.Item(i).computeValue()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Compares field by field with the previous state, ignoring surrounding spaces, and adds one
    ''' clsDataChecker per differing field; both objects share this class's field layout.
    ''' </summary>
    Sub compare(lastClass As DATfrmRandomOffsetsOBJECTCSD, changeList As List(Of clsDataChecker),
                drawingName As String, roadname As String)
        For i = 0 To formVar.Count - 1
            If Trim(formVar.Item(i).text) <> Trim(lastClass.formVar.Item(i).text) Then
                Dim tmp As New clsDataChecker
                tmp.controlName = formVar.Item(i).controlName
                tmp.currentValue = formVar.Item(i).text
                tmp.lastValue = lastClass.formVar.Item(i).text
                tmp.roadName = roadname
                tmp.drawingName = drawingName
                tmp.combo = formVar.Item(i).combo
                changeList.Add(tmp)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Each stored grid line becomes a new row appended to gridVar, so rows come back in saved
    ''' order.
    ''' </summary>
    Sub breakGrid(avar As String())

        Dim baby As New DATfrmRandomOffsetsOBJECTCSDFLEX
        baby.breakstring(avar)
        gridVar.Add(baby)

    End Sub
    ''' <summary>
    ''' Writes the header as the first line, then one line per row, including soft-deleted rows.
    ''' </summary>
    Sub makestring(output As List(Of String))
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If
        Dim storevar As New Text.StringBuilder
        For Each avar In formVar
            appendItem(storevar, avar.text)
        Next
        output.Add(storevar.ToString)
        For Each line In gridVar
            output.Add(line.makestring)
        Next
    End Sub
    Function fid() As Integer
        Return 3058
    End Function

    ''' <summary>
    ''' The interface's string form returns Nothing; saving goes through the list overload below.
    ''' </summary>
    Private Function makeString1() As String Implements ITreeViewData.makeString
        Return Nothing
    End Function

    Sub ITreeViewData_breakString(data As String) Implements ITreeViewData.breakString
        Me.breakstring(data)
    End Sub

    ''' <summary>
    ''' The tree label is the localised "Object Offsets" text followed by this set's description.
    ''' </summary>
    Function writeToForm() As String Implements ITreeViewData.writeToForm
        'returns function depending on description (type of function
        Dim rString As String = GETTEXT(-9999, "Object Offsets")
        Return rString & " " & txtsdescription.text
    End Function

    Sub ITreeViewData_makeString(output As List(Of String)) Implements ITreeViewData.makeString
        Me.makestring(output)

    End Sub

    Sub ITreeViewData_breakGrid(avar() As String) Implements ITreeViewData.breakGrid
        breakGrid(avar)
    End Sub

    Function addThisQuickly() As String Implements ITreeViewData.addThisQuickly
        Return Nothing
    End Function

    ''' <summary>
    ''' Deletion through the interface is always soft, so the row remains stored with its deleted
    ''' flag.
    ''' </summary>
    Sub deleteOneItemByNumber(itemNum As Integer) Implements ITreeViewData.deleteOneItemByNumber
        deletePointByNumber(itemNum, False)
    End Sub

    Function returnDeleted(vp As List(Of clsARDViewport)) As clsLabelUndelete Implements ITreeViewData.returnDeleted
        Return Nothing
    End Function
End Class

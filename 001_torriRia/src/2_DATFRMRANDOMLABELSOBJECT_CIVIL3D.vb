' Stores a set of randomly placed point labels and draws them with heights and slopes sampled from
' two surfaces. The first class holds the form settings as an ordered list of storage items, plus
' a grid of rows from the second class, each row being one numbered point with X/Y, two texts, a
' label style and a deleted flag. Saving writes the settings string first, then one string per
' row, and loading fills fields by position, so field order is the file format. Drawing, grip
' edits and single-row redraws all go through draw. Deletion sets a row flag, and the undelete
' methods match rows to the global deleted-label list by a key built from the entry number.
Option Compare Text
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' Form-level data for one group of point labels (type 3049); txtICounter keeps entry numbers
''' increasing across added and loaded rows.
''' </summary>
Public Class DATfrmRandomLabelsOBJECTCSD
    Implements ITreeViewData
    Public aNode As TreeNode
    ''' <summary>
    ''' Position in this list is the serialized field order; breakstring and compare both index it,
    ''' so entries must be added in the same order as the saved data.
    ''' </summary>
    Public formVar As List(Of clsDataStorage) = New List(Of clsDataStorage)
    Public GUID As clsDataStorage

    Public dataType As clsDataStorage
    Public _objectPlanItemID As clsDataStorage
    ''' <summary>
    ''' Grid rows, soft-deleted ones included; only deleteUserItems and a hard deletePointByNumber
    ''' remove entries from it.
    ''' </summary>
    Public gridVar As List(Of DATfrmRandomLabelsOBJECTCSDFLEX) = New List(Of DATfrmRandomLabelsOBJECTCSDFLEX)


    Public cboStyle As clsDataStorage
    Public cboSurface1 As clsDataStorage
    Public cboSUrfcae2 As clsDataStorage
    Public txtdCreatedScale As clsDataStorage
    Public cboScale As clsDataStorage
    Public chkAppend As clsDataStorage
    Public cboScaleOption As clsDataStorage
    Public txtsdescription As clsDataStorage
    Public chkAutoZoom As clsDataStorage
    Public txtDWindowSize As clsDataStorage
    ''' <summary>
    ''' Highest entry number issued or loaded so far; addEntry and breakGrid read and raise it.
    ''' </summary>
    Public txtICounter As clsDataStorage

    Public objectPlanHolder As clsObjectPlanHolder


    Public currentDrawing As clsALLData
    ''' <summary>
    ''' For each row, builds the deleted-label lookup key from its entry number and, if
    ''' zdat.labelsdelete holds that key, tags the row with this parent and the key and adds it to
    ''' the undelete group; returns Nothing when no row matched.
    ''' </summary>
    Public Function returnDeleted(vp As List(Of clsARDViewport)) As clsLabelUndelete Implements ITreeViewData.returnDeleted
        'cboStyle is the CONSOLE style
        Dim constyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboStyle.text) 'used as the backup
        Dim cstyle As clsPlotDrawAllItems
        Dim temp As clsPlotDrawAllItems
        Dim out As New clsLabelUndelete
        Dim tempstring As String
        tempstring = GETTEXT(-9999, "Points")
        tempstring = tempstring & " " & txtsdescription.text
        out.deleteHeading = tempstring
        Dim guid As String
        For Each aline In gridVar
            cstyle = zdat.localPlotItems.getstyle(aline.cboLabelStyle.text)
            If cstyle IsNot Nothing Then
                temp = cstyle
            Else
                temp = constyle
            End If
            If True Then
                Dim datLookUp As clsDictDATfrmRandomLabelsOBJECTCSD3049
                ' The key depends only on the entry number, so rows sharing a number share a key.
                datLookUp = New clsDictDATfrmRandomLabelsOBJECTCSD3049 With {.xxxPointNumber21 = aline.txtEntryNumber.Value}
                guid = datLookUp.makeLookUpKeyNoitemUniqueID
                If zdat.labelsdelete.hasKey(guid) Then
                    aline.parent = Me
                    aline.deletekey = guid
                    out.undeletes.Add(aline)
                End If
            End If
        Next
        ' Returning Nothing rather than an empty group gives the caller a single test for "nothing
        ' to undelete"; a non-empty group is tagged with fid 3049.
        If out.undeletes.Count > 0 Then
            out.groupType = fid()
            Return out
        End If
        Return Nothing
    End Function
    Public Function zCalculatedFromXY() As Boolean Implements ITreeViewData.zCalculatedFromXY
        Return True
    End Function
    Public Property objectPlanItemID() As String Implements ITreeViewData.objectPlanItemID
        Get
            Return _objectPlanItemID.text
        End Get
        Set(value As String)
            _objectPlanItemID.text = value
        End Set
    End Property
    ''' <summary>
    ''' The data argument is not read; the scale comes only from the form's scale and scale-option
    ''' texts, and clsLabelsCanoScale.returnScale turns them into a number.
    ''' </summary>
    Function findscale(data As clsObjectPlanDataCollection) As clsLabelsCanoScale Implements ITreeViewData.findscale
        Dim item As New clsLabelsCanoScale
        item.cboScale = cboScale.text
        item.cboScaleOption = Me.cboScaleOption.text
        Return item
    End Function
    ''' <summary>
    ''' Does nothing and returns False unless data.updateFromForm is set. Otherwise it builds plot
    ''' variables either for the one row in data.singleDataItem or for every row not flagged "1",
    ''' and sends them to the scaffold plotter only when drawing to model space.
    ''' </summary>
    Public Function draw(data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.draw

        Dim plotItemList As List(Of clsObjectPlotVariables) = New List(Of clsObjectPlotVariables)
        Dim plotItem As clsObjectPlotVariables
        Dim defaultStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboStyle.text)
        Dim scaling As Double 'this sorts the scaling
        Dim canscale As clsLabelsCanoScale = findscale(data)
        scaling = canscale.returnScale
        Dim surfno As Integer
        Dim surfno2 As Integer
        ' Surfaces are looked up once by name and the indexes are reused for every row.
        surfno = zdat.mysurface.findSurface(cboSurface1.text)
        surfno2 = zdat.mysurface.findSurface(cboSUrfcae2.text)

        If data.updateFromForm = True Then
            If data.singleItemDraw = True Then
                ' The single-item path draws the given row even if its deleted flag is "1".
                plotItem = createPlotVariable(data.singleDataItem, defaultStyle, scaling, surfno, surfno2)
                plotItemList.Add(plotItem)
            Else
                For Each aline In gridVar
                    If Not aline.ideleted.text = "1" Then
                        plotItem = createPlotVariable(aline, defaultStyle, scaling, surfno, surfno2)
                        plotItemList.Add(plotItem)
                    End If
                Next
            End If
            ' Only a single-item redraw asks the plotter to add a label; a full draw passes False.
            Dim addLabel As Boolean = data.singleItemDraw
            If True = data.drawToModelSpace Then
                Dim ent As clsAutocadEntities = Nothing
                Dim d As clsDictionaryDraw = Nothing
                ' With no rows to draw, a blank 3049 dictionary object still supplies a partial
                ' key, and addLabel is forced False.
                If plotItemList.Count = 0 Then
                    d = New clsDictDATfrmRandomLabelsOBJECTCSD3049
                    addLabel = False
                Else
                    d = plotItemList(0).dictDraw
                End If
                ent = zdat.dictionaryData.returnENtities("_MODEL_", "", False)
                ' The key comes from the first plot item only; every item built by
                ' createPlotVariable carries the same dictionary type.
                Dim key As String = d.makePartialKey
                Dim scaffoldPlot As New clsScaffoldPlot
                scaffoldPlot.drawOjectLabels(plotItemList, data.drawToModelSpace, addLabel, key)
            End If
            Return True
        End If
        Return False

    End Function
    ''' <summary>
    ''' Turns one grid row into plot variables. The row's own label style wins when it resolves,
    ''' otherwise defaultStyle is used. Position comes from the row's X/Y and rotation is fixed at
    ''' 0. The named values that follow are the ones the label style can print.
    ''' </summary>
    Public Function createPlotVariable(data As DATfrmRandomLabelsOBJECTCSDFLEX, defaultStyle As clsPlotDrawAllItems, scaling As Double, surfno As Integer, surfno2 As Integer) As clsObjectPlotVariables
        Dim plotitem As New clsObjectPlotVariables
        ' When the row style exists it overrides defaultStyle for that row.
        Dim userclassstyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(data.cboLabelStyle.text)

        With plotitem
            Dim item As clsDictDATfrmRandomLabelsOBJECTCSD3049
            'calculate the default variables
            .scale = scaling
            .x1 = data.txtX.Value
            .y1 = data.txtY.Value
            .rotate = 0 'horizontal
            'calculate the style
            If userclassstyle Is Nothing Then
                .labelStyle = defaultStyle
            Else
                .labelStyle = userclassstyle
            End If
            'provide the dictionary
            item = New clsDictDATfrmRandomLabelsOBJECTCSD3049 With {.xxxPointNumber21 = data.txtEntryNumber.Value}
            .dictDraw = item
            'start the plot variables
            Dim pv = New clsPlotDrawAllItems
            With pv
                .addToPlotVarDouble("plsX1", plotitem.x1)
                .addToPlotVarDouble("plsY2", plotitem.y1)
                ' Both surface heights are read at the row's XY. The difference is stored under
                ' the depth, cut and fill names alike, e.g. 12.5 and 10.0 give 2.5 for all three.
                Dim level3 As Double = zdat.mysurface.getHeight(surfno, plotitem.x1, plotitem.y1)
                Dim level4 As Double = zdat.mysurface.getHeight(surfno2, plotitem.x1, plotitem.y1)
                .addToPlotVarDouble("plslevel3", level3)
                .addToPlotVarDouble("plslevel4", level4)
                .addToPlotVarDouble("plsdepth5", level3 - level4)
                .addToPlotVarDouble("pls-cut-6", level3 - level4)
                .addToPlotVarDouble("pls-fill-7", level3 - level4)
                ' The entry number is also exposed, so a label can show the point number.
                .addToPlotVarInteger("plItem", data.txtEntryNumber.Value)
                .addToPlotVarString("plBlank", "")
                Dim slope As clsSurfaceSlope
                slope = zdat.mysurface.getSlope(surfno, plotitem.x1, plotitem.y1)
                ' When getSlope returns Nothing, a default slope object is used so the slope reads
                ' below do not fail.
                If slope Is Nothing Then slope = New clsSurfaceSlope

                ' slopeCal is a ratio: 0.05 is written as 5 here, and as 1 / 0.05 = 20 for the "1
                ' in" value below.
                .addToPlotVarDouble("plsSlope%-8", slope.slopeCal * 100)
                ' A zero slope writes the text "Flat" instead of dividing 1 by zero, which would
                ' give infinity for a Double.
                If slope.slopeCal = 0 Then
                    .addToPlotVarString("plsSlope1in-9", "Flat")
                Else
                    .addToPlotVarDouble("plsSlope1in-9", 1 / slope.slopeCal)
                End If

                .addToPlotVarString("plText1", data.txtText1.text)
                .addToPlotVarString("plText2", data.txtText2.text)
                .addToPlotVarDouble("plsSlopeBear-10", slope.textangle)
                plotitem.plotVar = .plotVar
            End With
        End With
        Return plotitem
    End Function
    ''' <summary>
    ''' Called when a label grip is moved. data must be a 3049 dictionary object, or DirectCast
    ''' throws. The matching row gets the new X/Y, formatted with the same 12,3 options as the row
    ''' constructor, and only that row is redrawn. Returns True even when no row matches.
    ''' </summary>
    Function gripEdit(x As Double, y As Double, data As clsDictionaryDraw, myobj As List(Of clsMyObjectCollection), thecache As clsAutocadEntities, vp As clsARDViewport, entity As RoadsDrainsCommunicator.clsAutocadEntityReturn) As Boolean Implements ITreeViewData.gripEdit
        Dim item As clsDictDATfrmRandomLabelsOBJECTCSD3049 = DirectCast(data, clsDictDATfrmRandomLabelsOBJECTCSD3049)
        Dim flexData As DATfrmRandomLabelsOBJECTCSDFLEX
        flexData = findEntryByNumber(item.xxxPointNumber21)
        If flexData IsNot Nothing Then
            flexData.txtX.setValueAndText(x, 12, 3)
            flexData.txtY.setValueAndText(y, 12, 3)
            Dim data2 As clsObjectPlanDataCollection = New clsObjectPlanDataCollection
            data2.singleItemDraw = True
            data2.singleDataItem = flexData
            data2.updateFromForm = True
            data2.drawToModelSpace = True
            Me.draw(data2)
        End If
        Return True
    End Function
    ''' <summary>
    ''' Purges soft-deleted rows by rebuilding gridVar from the rows whose flag is not "1"; data is
    ''' not read.
    ''' </summary>
    Public Function deleteUserItems(data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.deleteUserItems
        Dim collectVar As List(Of DATfrmRandomLabelsOBJECTCSDFLEX) = New List(Of DATfrmRandomLabelsOBJECTCSDFLEX)
        For Each aline In gridVar
            If Not aline.ideleted.text = "1" Then
                collectVar.Add(aline)
            End If
        Next
        gridVar = collectVar
        Return True
    End Function
    ''' <summary>
    ''' Acts only for a single-item model-space request: it flags that row as deleted, then purges
    ''' it from gridVar at once. Other requests change nothing but still return True.
    ''' </summary>
    Public Function deleteDrawEntities(data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.deleteDrawEntities
        If True = data.singleItemDraw Then
            If True = data.drawToModelSpace Then
                Dim item As DATfrmRandomLabelsOBJECTCSDFLEX = data.singleDataItem
                item.ideleted.text = "1"
                Me.deleteUserItems(data)
            Else
            End If
        End If

        Return True
    End Function
    Public Function description() As String Implements ITreeViewData.description
        Return txtsdescription.text
    End Function
    Public Property node As TreeNode Implements ITreeViewData.node
        Get
            Return aNode
        End Get
        Set(value As TreeNode)
            aNode = value
        End Set
    End Property

    ''' <summary>
    ''' Always reports 3049; the setter discards its value.
    ''' </summary>
    Private Property ITreeViewData_FID As Integer Implements ITreeViewData.FID
        Get
            Return fid()
        End Get
        Set(value As Integer)
        End Set
    End Property

    ''' <summary>
    ''' Square zoom box centred on the entry, e.g. X 100, Y 200, offset 5 gives corners (95,195) and
    ''' (105,205); Nothing if no row has that number.
    ''' </summary>
    Public Function findzoomRange(entryNo As Integer, offset As Double) As clsMaxMinXY
        Dim item As DATfrmRandomLabelsOBJECTCSDFLEX = findEntryByNumber(entryNo)
        If item Is Nothing Then
            Return Nothing
        Else
            Dim out As New clsMaxMinXY
            out.checkPt(item.txtX.Value - offset, item.txtY.Value - offset)
            out.checkPt(item.txtX.Value + offset, item.txtY.Value + offset)
            Return out
        End If
    End Function

    ''' <summary>
    ''' Returns the gridVar index, not the entry number, of the closest row not flagged "1", or -1
    ''' when there is none. Because of the strict "&lt;", the first row wins on equal distances.
    ''' </summary>
    Public Function findNearestEntry(pickx As Double, picky As Double) As Integer
        Dim distance As Double
        Dim besti = -1
        Dim bestdistance = 1.0E+30
        Dim rrow As DATfrmRandomLabelsOBJECTCSDFLEX
        For i = 0 To gridVar.Count - 1
            rrow = gridVar(i)
            If Not rrow.ideleted.text = "1" Then
                distance = myutilities.distance(pickx, picky, rrow.txtX.Value, rrow.txtY.Value)
                If distance < bestdistance Then
                    bestdistance = distance
                    besti = i
                End If
            End If

            rrow = Nothing
        Next
        Return besti
    End Function
    ''' <summary>
    ''' Compares the integer with the row's text, so the text is converted for the test. Deleted
    ''' rows are included, and the first match is returned.
    ''' </summary>
    Public Function findEntryByNumber(entryNo As Integer) As DATfrmRandomLabelsOBJECTCSDFLEX
        For Each aline In gridVar
            If entryNo = aline.txtEntryNumber.text Then
                Return aline
            End If
        Next
        Return Nothing
    End Function


    ''' <summary>
    ''' The order of the Add calls fixes the serialized field order: TYPE (set to 3049), GUID and
    ''' objectPlanItemID come first, and txtICounter comes last.
    ''' </summary>
    Sub New()
        MyBase.New()
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        dataType.text = Me.fid
        formVar.Add(dataType)
        GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(GUID)
        _objectPlanItemID = New clsDataStorage("objectPlanItemID", "", controltype.nonformItem)
        formVar.Add(_objectPlanItemID)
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

    ''' <summary>
    ''' A hard delete removes every row with that number from gridVar and returns the last one
    ''' removed, or Nothing. A soft delete only sets the flag on every matching row and always
    ''' returns Nothing.
    ''' </summary>
    Public Function deletePointByNumber(entryNumber As Integer, hardDelete As Boolean) As DATfrmRandomLabelsOBJECTCSDFLEX
        Dim out As DATfrmRandomLabelsOBJECTCSDFLEX = Nothing
        If hardDelete = True Then
            Dim collect As List(Of DATfrmRandomLabelsOBJECTCSDFLEX) = New List(Of DATfrmRandomLabelsOBJECTCSDFLEX)
            For Each aline In gridVar
                If Val(aline.txtEntryNumber.text) = entryNumber Then
                    out = aline
                Else
                    collect.Add(aline)
                End If
            Next
            gridVar = collect
            Return out
        Else
            For Each aline In gridVar
                If Val(aline.txtEntryNumber.text) = entryNumber Then
                    aline.ideleted.text = "1"
                End If
            Next
            Return Nothing
        End If
    End Function

    ''' <summary>
    ''' A GUID is created only when the field is blank, so it stays stable across saves; the fields
    ''' are appended in formVar order.
    ''' </summary>
    Public Function makestring() As String
        If Trim(GUID.text) = "" Then
            GUID.text = New System.Guid().NewGuid.ToString
        End If
        Dim sbuf As StringBuilder = New StringBuilder
        For Each aline In formVar
            appendItem(sbuf, aline.text)
        Next
        Return sbuf.ToString
    End Function
    ''' <summary>
    ''' Issues the next entry number from the counter, e.g. counter 7 gives a row numbered 8 and
    ''' leaves the counter at 8. The new row starts not deleted and is linked to this parent.
    ''' </summary>
    Function addEntry(x As Double, y As Double) As DATfrmRandomLabelsOBJECTCSDFLEX
        'adds a blank line to the grid
        Dim icounter As Integer = txtICounter.Value + 1
        txtICounter.setTextAndCompute(icounter, icounter)
        Dim newline As DATfrmRandomLabelsOBJECTCSDFLEX = New DATfrmRandomLabelsOBJECTCSDFLEX
        newline.parent = Me
        newline.txtEntryNumber.setTextAndCompute(icounter, icounter)
        newline.txtX.setTextAndCompute(x, x)
        newline.txtY.setTextAndCompute(y, y)
        newline.ideleted.text = "0"
        gridVar.Add(newline)
        Return newline
    End Function

    ''' <summary>
    ''' Splits saved data on "|" and fills fields by position.
    ''' </summary>
    Public Sub breakstring(data As String)
        Dim avar() As String
        avar = Split(data, "|")
        Me.breakstring(avar)
    End Sub

    ''' <summary>
    ''' When avar is shorter than formVar, the fields past its end keep their current values; extra
    ''' avar entries are ignored. Each filled field recomputes its value from the new text.
    ''' </summary>
    Sub breakstring(avar() As String)
        'bad have to change this if things get added grr
        For i = 0 To formVar.Count - 1
            If i <= UBound(avar) Then
                formVar(i).text = avar(i)
                formVar(i).computeValue(0)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Fields are matched by index, so lastClass must have at least as many fields. Trim and Option
    ''' Compare Text mean that differences only in surrounding spaces or letter case are not
    ''' reported.
    ''' </summary>
    Sub compare(lastClass As DATfrmRandomLabelsOBJECTCSD, changeList As List(Of clsDataChecker), drawingName As String, roadname As String)
        'used to compare this to the last save form. compares every item
        Dim item As clsDataChecker
        For i = 0 To formVar.Count - 1
            If Not Trim(formVar(i).text) = Trim(lastClass.formVar(i).text) Then
                item = New clsDataChecker
                item.controlName = formVar(i).controlName
                item.currentValue = formVar(i).text
                item.lastValue = lastClass.formVar(i).text
                item.roadName = roadname
                item.drawingName = drawingName
                item.combo = formVar(i).combo
                changeList.Add(item)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Loads one saved row. A zero or missing entry number is replaced with the next counter value.
    ''' Otherwise the counter is raised to that number when it is higher, e.g. counter 3 and loaded
    ''' 10 give counter 10, so the next addEntry issues 11.
    ''' </summary>
    Sub breakGrid(avar As String())
        Dim newline As DATfrmRandomLabelsOBJECTCSDFLEX = New DATfrmRandomLabelsOBJECTCSDFLEX
        newline.parent = Me
        newline.breakstring(avar)
        'check to see if the default entry is zero. if so then increase the txticounter otherwise use the number
        If newline.txtEntryNumber.Value = 0 Then
            Dim icounter As Integer = txtICounter.Value + 1
            txtICounter.setTextAndCompute(icounter, icounter)
            newline.txtEntryNumber.setTextAndCompute(icounter, icounter)
        Else
            Dim ihold As Integer = Val(newline.txtEntryNumber.text)
            If ihold > txtICounter.Value Then
                txtICounter.setTextAndCompute(ihold, ihold)
            End If
        End If
        gridVar.Add(newline)
    End Sub
    ''' <summary>
    ''' Writes the settings string first, then one string per row. Soft-deleted rows are written
    ''' too, with their flag, which matches breakGrid reading one row per string.
    ''' </summary>
    Sub makestring(output As List(Of String))
        If Trim(GUID.text) = "" Then
            GUID.text = New System.Guid().NewGuid.ToString
        End If
        Dim sbuf As StringBuilder = New StringBuilder
        For Each aline In formVar
            appendItem(sbuf, aline.text)
        Next
        output.Add(sbuf.ToString)
        For Each aline In gridVar
            output.Add(aline.makestring)
        Next
    End Sub

    ''' <summary>
    ''' Type number written into the TYPE field and used as the group type of undelete results.
    ''' </summary>
    Public Function fid() As Integer
        Return 3049
    End Function
    ''' <summary>
    ''' The string overload returns an empty string; the saving work is done by the list overload.
    ''' </summary>
    Private Function ITreeViewData_makeString() As String Implements ITreeViewData.makeString
        Return ""
    End Function
    Public Sub ITreeViewData_breakString(data As String) Implements ITreeViewData.breakString
        breakstring(data)
    End Sub
    ''' <summary>
    ''' Tree caption: the translated "Random Point Labels" text followed by the description.
    ''' </summary>
    Function writeToForm() As String Implements ITreeViewData.writeToForm
        Dim temp As String
        temp = GETTEXT(-9999, "Random Point Labels")
        temp = temp & " " & txtsdescription.text
        Return temp
    End Function
    Public Sub ITreeViewData_makeString(output As List(Of String)) Implements ITreeViewData.makeString
        makestring(output)
    End Sub
    Sub ITreeViewData_breakGrid(avar() As String) Implements ITreeViewData.breakGrid
        breakGrid(avar)
    End Sub
    Function returnDefaultLabelStyle() As String Implements ITreeViewData.returnDefaultLabelStyle
        Return Me.cboStyle.text
    End Function
    Function addThisQuickly() As String Implements ITreeViewData.addThisQuickly
        Return Nothing
    End Function
    ''' <summary>
    ''' Soft delete only: the row stays in gridVar, flagged "1".
    ''' </summary>
    Sub deleteOneItemByNumber(itemNum As Integer) Implements ITreeViewData.deleteOneItemByNumber
        'remove the item
        deletePointByNumber(itemNum, False)
    End Sub
End Class
''' <summary>
''' One grid row (type 3050). It also serves as an entry in the undelete list, where it needs
''' writetoflex to have attached flexrow before the row-based members are used.
''' </summary>
Public Class DATfrmRandomLabelsOBJECTCSDFLEX
    Implements IGetGUID, IFlexWriter, IlabelsUndelete
    Public formVar As List(Of clsDataStorage) = New List(Of clsDataStorage)
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage
    Public txtEntryNumber As clsDataStorage
    Public txtX As clsDataStorage
    Public txtY As clsDataStorage
    Public txtText1 As clsDataStorage
    Public txtText2 As clsDataStorage
    Public cboLabelStyle As clsDataStorage
    Public ideleted As clsDataStorage
    Public txtDScale As clsDataStorage
    Public flexrow As DataGridViewRow
    ''' <summary>
    ''' Set by returnDeleted to the key under which this row's label sits in zdat.labelsdelete.
    ''' </summary>
    Public deletekey As String
    ''' <summary>
    ''' Set by addEntry, breakGrid and returnDeleted; tempRedraw and getplotstyle depend on it.
    ''' </summary>
    Public parent As DATfrmRandomLabelsOBJECTCSD
    Public Property Flexwriter As Object Implements IFlexWriter.Flexwriter
        Get
            Return Nothing
        End Get
        Set(value As Object)
        End Set
    End Property

    ''' <summary>
    ''' Rebuilt from formVar on every read, skipping Nothing entries; assignments are discarded.
    ''' </summary>
    Public Property list As List(Of IDataSource) Implements IFlexWriter.list
        Get
            Dim out As List(Of IDataSource) = New List(Of IDataSource)
            For Each line In formVar
                If line IsNot Nothing Then
                    out.Add(line)
                End If
            Next
            Return out
        End Get
        Set(value As List(Of IDataSource))
        End Set
    End Property
    ''' <summary>
    ''' The order of the Add calls is the row's serialized field order, ending with the deleted
    ''' flag.
    ''' </summary>
    Sub New()
        MyBase.New()
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        dataType.text = Me.fid
        formVar.Add(dataType)
        GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(GUID)
        txtEntryNumber = New clsDataStorage("txtEntryNumber", "", controltype.flexText)
        formVar.Add(txtEntryNumber)
        txtX = New clsDataStorage("txtx", "", controltype.flexText, comboSpecial.nothing0)
        txtX.setValueOpt(12, 3)
        formVar.Add(txtX)
        txtY = New clsDataStorage("txtY", "", controltype.flexText, comboSpecial.nothing0)
        txtY.setValueOpt(12, 3)
        formVar.Add(txtY)
        txtText1 = New clsDataStorage("txtText1", "", controltype.flexText, comboSpecial.nothing0)
        formVar.Add(txtText1)
        txtText2 = New clsDataStorage("txtText2", "", controltype.flexText, comboSpecial.nothing0)
        formVar.Add(txtText2)
        cboLabelStyle = New clsDataStorage("cboLabelStyle", "", controltype.flexCombo, comboSpecial.labelStyleSurfaces29)
        formVar.Add(cboLabelStyle)
        txtDScale = New clsDataStorage("txtDScale", "", controltype.flexText)
        formVar.Add(txtDScale)
        ideleted = New clsDataStorage("IDeleted", "", controltype.nonformItem)
        formVar.Add(ideleted)
    End Sub
    ''' <summary>
    ''' As in the parent, a GUID is created once, then every field is appended in formVar order.
    ''' </summary>
    Public Function makestring() As String Implements IFlexWriter.makeString
        If Trim(GUID.text) = "" Then
            GUID.text = New System.Guid().NewGuid.ToString
        End If
        Dim sbuf As StringBuilder = New StringBuilder
        For Each aline In formVar
            appendItem(sbuf, aline.text)
        Next
        Return sbuf.ToString
    End Function

    Public Sub breakstring(data As String)
        Dim avar() As String
        avar = Split(data, "|")
        Me.breakstring(avar)
    End Sub

    ''' <summary>
    ''' Fills fields by position from the split row; missing trailing fields keep their values.
    ''' </summary>
    Sub breakstring(avar() As String)
        'bad have to change this if things get added grr
        For i = 0 To formVar.Count - 1
            If i <= UBound(avar) Then
                formVar(i).text = avar(i)
                formVar(i).computeValue(0)
            End If
        Next
    End Sub

    Sub compare(lastClass As DATfrmRandomLabelsOBJECTCSDFLEX, changeList As List(Of clsDataChecker), drawingName As String, roadname As String)
        'used to compare this to the last save form. compares every item
        Dim item As clsDataChecker
        For i = 0 To formVar.Count - 1
            If Not Trim(formVar(i).text) = Trim(lastClass.formVar(i).text) Then
                item = New clsDataChecker
                item.controlName = formVar(i).controlName
                item.currentValue = formVar(i).text
                item.lastValue = lastClass.formVar(i).text
                item.roadName = roadname
                item.drawingName = drawingName
                item.combo = formVar(i).combo
                changeList.Add(item)
            End If
        Next
    End Sub


    Public Function fid() As Integer
        Return 3050
    End Function

    Public Function returnGUID() As String Implements IGetGUID.returnGUID
        Return GUID.text
    End Function

    Public Sub guidMatches(testGUID As String, gather As List(Of String)) Implements IGetGUID.guidMatches
    End Sub


    ''' <summary>
    ''' Fills the undelete grid row: column 0 blank and read-only, column 1 the translated "Point"
    ''' plus the entry number. The row starts hidden and is kept so visibility, colour and index can
    ''' be read or changed later.
    ''' </summary>
    Public Sub writetoflex(row As DataGridViewRow) Implements IlabelsUndelete.writetoflex
        Dim temp As String
        temp = GETTEXT(-9999, "Point")
        row.Cells(0).Value = ""
        row.Cells(0).ReadOnly = True
        row.Cells(1).Value = temp & " " & txtEntryNumber.text
        row.Visible = False
        flexrow = row 'attach the row so we can update it
    End Sub
    Public Sub zoomto() Implements IlabelsUndelete.zoomto
    End Sub
    Public Sub setvisibility(flag As Boolean) Implements IlabelsUndelete.setvisibility
        flexrow.Visible = flag
    End Sub
    ''' <summary>
    ''' Only reports whether rownum is this row's grid index; the deleted state is not changed here.
    ''' </summary>
    Public Function undelete(rownum As Integer) As Boolean Implements IlabelsUndelete.undelete
        If flexrow.Index = rownum Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Redraws just this row through the parent's draw, using a single-item model-space request
    ''' with updateFromForm set so draw does not return early.
    ''' </summary>
    Public Sub tempRedraw(thecache As clsAutocadEntities, vp As clsARDViewport, update As Boolean) Implements IlabelsUndelete.tempRedraw
        Dim data As clsObjectPlanDataCollection = New clsObjectPlanDataCollection
        data.singleItemDraw = True
        data.singleDataItem = Me
        data.drawToModelSpace = True
        data.updateFromForm = True 'update the form
        parent.draw(data)
    End Sub

    ''' <summary>
    ''' Before writetoflex attaches a row, reads give White and writes are ignored.
    ''' </summary>
    Public Property rowColour As System.Drawing.Color Implements IlabelsUndelete.rowColour
        Get
            If flexrow Is Nothing Then Return Drawing.Color.White
            Return flexrow.DefaultCellStyle.BackColor
        End Get
        Set(value As System.Drawing.Color)
            If flexrow Is Nothing Then Exit Property
            flexrow.DefaultCellStyle.BackColor = value
        End Set
    End Property

    ''' <summary>
    ''' pt is assigned only when the row index matches; otherwise it keeps its value and False is
    ''' returned.
    ''' </summary>
    Public Function getxy(rownum As Integer, ByRef pt As clsXYPoint) As Boolean Implements IlabelsUndelete.getxy
        If flexrow.Index = rownum Then
            Dim aout As New clsXYPoint
            aout.x = txtX.Value
            aout.y = txtY.Value
            pt = aout
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Uses the same entry-number key as returnDeleted. If the key is still listed, it is removed
    ''' and the row's flag is cleared, so draw includes the row again.
    ''' </summary>
    Public Sub removefromDeletedList(thecache As clsAutocadEntities, vp As clsARDViewport) Implements IlabelsUndelete.removefromDeletedList
        Dim defaultStyle As clsPlotDrawAllItems = getplotstyle()
        Dim target As String
        Dim item As clsDictDATfrmRandomLabelsOBJECTCSD3049
        item = New clsDictDATfrmRandomLabelsOBJECTCSD3049 With {.xxxPointNumber21 = txtEntryNumber.Value}
        target = item.makeLookUpKeyNoitemUniqueID
        If zdat.labelsdelete.hasKey(target) Then
            'its in the list of lost deleted format the label
            zdat.labelsdelete.removeKey(target)
            ideleted.text = "0"
        End If
    End Sub
    ''' <summary>
    ''' The row's own label style is used when it resolves; otherwise the parent form's style is
    ''' used.
    ''' </summary>
    Public Function getplotstyle() As clsPlotDrawAllItems
        'get the plotstyle
        Dim temp As clsPlotDrawAllItems
        temp = zdat.localPlotItems.getstyle(cboLabelStyle.text)
        If temp IsNot Nothing Then
            Return temp
        Else
            Return zdat.localPlotItems.getstyle(parent.cboStyle.text) 'uses the form style not the deleted style
        End If
    End Function
    Function hasRow(rownum As Integer) As Boolean Implements IlabelsUndelete.hasRow
        If flexrow.Index = rownum Then
            Return True
        End If
        Return False
    End Function
    Public ReadOnly Property rownum As Integer Implements IlabelsUndelete.rownum
        Get
            Return flexrow.Index
        End Get
    End Property

    Public ReadOnly Property labelKey As String Implements IlabelsUndelete.labelKey
        Get
            Return Me.deletekey
        End Get
    End Property
End Class

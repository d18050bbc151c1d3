' Keeps one slope-labelling object as a header of clsDataStorage fields (DATfrmObjectSlopes) and a
' grid of two-point rows (DATfrmObjectSlopesFLEX). Both classes save by passing each formVar text
' through appendItem in list order, and load by splitting on "|" and assigning by position, so the
' order of the Add calls in each constructor fixes the record layout. A row is soft-deleted by
' setting its ideleted text to "1". Drawing and the nearest-point search skip such rows, and hard
' deletion or removedDeleted drops them from the list. draw turns each live row into plot
' variables through createPlotVariable, which reads surface heights at both ends to get the slope.
' Option Compare Text makes every string comparison here case-insensitive.
Option Compare Text

''' <summary>
''' Header record for one slopes object, with its rows in gridVar; the ITreeViewData members let the
''' tree view draw, describe and serialize it.
''' </summary>
Public Class DATfrmObjectSlopes
    Implements ITreeViewData

    ''' <summary>
    ''' formVar is indexed by position in breakstring and compare, so two instances must hold the
    ''' same fields in the same order.
    ''' </summary>
    Public formVar As New List(Of clsDataStorage)
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage
    ''' <summary>
    ''' Each row is one slope between two XY points; soft-deleted rows stay in this list until
    ''' removedDeleted or a hard delete rebuilds it.
    ''' </summary>
    Public gridVar As New List(Of DATfrmObjectSlopesFLEX)

    Public _objectPlanItemID As clsDataStorage
    Public cboStyle As clsDataStorage
    Public cboSurface1 As clsDataStorage
    Public txtdCreatedScale As clsDataStorage
    Public cboScale As clsDataStorage
    Public chkAppend As clsDataStorage
    Public cboScaleOption As clsDataStorage
    Public txtsdescription As clsDataStorage
    Public chkAutoZoom As clsDataStorage
    Public txtDWindowSize As clsDataStorage
    ''' <summary>
    ''' Holds the last entry number handed out by addEntry, so new numbers stay unique after rows
    ''' are deleted rather than following gridVar.Count.
    ''' </summary>
    Public txtICounter As clsDataStorage

    Public Function returnDeleted(vp As List(Of clsARDViewport)) As clsLabelUndelete Implements ITreeViewData.returnDeleted
        Return Nothing
    End Function

    Public Function returnDefaultLabelStyle() As String Implements ITreeViewData.returnDefaultLabelStyle

        Return cboStyle.text

    End Function

    ''' <summary>
    ''' Tests both endpoints of every live row against the pick point and keeps the closest,
    ''' returning the gridVar index, not the txtEntry number, or -1 when no live row exists.
    ''' Example: pick (0,0); row 0 has ends (3,4) and (10,0), distances 5 and 10; row 1 has an end
    ''' at (1,1), distance about 1.414; the result is 1. The strict "&lt;" means a tie keeps the
    ''' earlier row.
    ''' </summary>
    Public Function findNearestEntry(pickx As Double, picky As Double) As Integer
        Dim entryNo As Integer = -1
        ' Starting far above any real distance makes the first live endpoint always replace it.
        Dim dist As Double = 1.0E+30

        For cnt = 0 To gridVar.Count - 1
            Dim plotGridVar As DATfrmObjectSlopesFLEX = gridVar(cnt)

            If plotGridVar.ideleted.text <> "1" Then
                Dim testDist As Double = myutilities.distance(pickx, picky, plotGridVar.txtX1.Value, plotGridVar.txtY1.Value)

                If testDist < dist Then
                    dist = testDist
                    entryNo = cnt
                End If

                testDist = myutilities.distance(pickx, picky, plotGridVar.txtX2.Value, plotGridVar.txtY2.Value)

                If testDist < dist Then
                    dist = testDist
                    entryNo = cnt
                End If

            End If

            plotGridVar = Nothing

        Next

        Return entryNo

    End Function

    ''' <summary>
    ''' Finds the row whose txtEntry equals entryNo and feeds checkPt each endpoint shifted by
    ''' -offset and +offset on both axes. Example: ends (10,20) and (30,5) with offset 2 give the
    ''' points (8,18), (12,22), (28,3) and (32,7). Returns Nothing when no row has that number.
    ''' </summary>
    Public Function findzoomRange(entryNo As Integer, offset As Double) As clsMaxMinXY
        Dim entry As DATfrmObjectSlopesFLEX = findEntryByNumber(entryNo)
        If entry Is Nothing Then Return Nothing

        Dim mycoord As New clsMaxMinXY()
        mycoord.checkPt(entry.txtX1.Value - offset, entry.txtY1.Value - offset)
        mycoord.checkPt(entry.txtX1.Value + offset, entry.txtY1.Value + offset)

        mycoord.checkPt(entry.txtX2.Value - offset, entry.txtY2.Value - offset)
        mycoord.checkPt(entry.txtX2.Value + offset, entry.txtY2.Value + offset)

        Return mycoord

    End Function

    ''' <summary>
    ''' VB converts the entry text to a number for this comparison, so "5" and "5.0" both match 5.
    ''' Deleted rows are not skipped, and the first match wins.
    ''' </summary>
    Public Function findEntryByNumber(entryNo As Integer) As DATfrmObjectSlopesFLEX
        For Each entry In gridVar
            If entryNo = entry.txtEntry.text Then
                Return entry
            End If
        Next
        Return Nothing

    End Function

    ''' <summary>
    ''' Raises the counter before creating the row: a counter of 7 gives a new row numbered 8 and
    ''' leaves the counter at 8. The row goes to the end of gridVar, and its GUID stays empty until
    ''' makestring runs.
    ''' </summary>
    Public Function addEntry(x As Double, y As Double, x2 As Double, y2 As Double) As DATfrmObjectSlopesFLEX
        Dim newEntryNumber As Integer = txtICounter.Value + 1
        txtICounter.setTextAndCompute(newEntryNumber, newEntryNumber)
        Dim newFlexData As New DATfrmObjectSlopesFLEX()
        newFlexData.txtEntry.setTextAndCompute(newEntryNumber, newEntryNumber)
        newFlexData.txtX1.setTextAndCompute(x, x)
        newFlexData.txtY1.setTextAndCompute(y, y)
        newFlexData.txtX2.setTextAndCompute(x2, x2)
        newFlexData.txtY2.setTextAndCompute(y2, y2)
        gridVar.Add(newFlexData)
        Return newFlexData

    End Function


    ''' <summary>
    ''' With hardDelete the list is rebuilt without the matching rows, and the last matching row is
    ''' returned (Nothing if none). Otherwise every matching row is flagged "1" and stays in place.
    ''' </summary>
    Public Function deletePointByNumber(entryNumber As Integer, hardDelete As Boolean)
        Dim founditem As DATfrmObjectSlopesFLEX = Nothing
        If hardDelete = True Then
            Dim newGrid As New List(Of DATfrmObjectSlopesFLEX)
            For Each dataItem In gridVar
                ' Val turns empty or non-numeric entry text into 0, so such rows match entryNumber
                ' 0.
                If Val(dataItem.txtEntry.text) = entryNumber Then
                    founditem = dataItem
                Else
                    newGrid.Add(dataItem)
                End If
            Next
            ' The new list replaces the old one instead of removing items during the For Each,
            ' which would invalidate the enumeration.
            gridVar = newGrid
            Return founditem
        Else
            For Each dataItem In gridVar
                If Val(dataItem.txtEntry.text) = entryNumber Then
                    dataItem.ideleted.text = "1"
                End If
            Next
        End If

    End Function

    ''' <summary>
    ''' Drops all rows flagged "1" and keeps the order of the others.
    ''' </summary>
    Public Sub removedDeleted()
        Dim newGrid As New List(Of DATfrmObjectSlopesFLEX)
        For Each dataItem In gridVar
            If dataItem.ideleted.text <> "1" Then
                newGrid.Add(dataItem)
            End If
        Next
        gridVar = newGrid

    End Sub

    ''' <summary>
    ''' Heights are always read from the surface at a row's XY points (see createPlotVariable), not
    ''' stored per row.
    ''' </summary>
    Public Function zCalculatedFromXY() As Boolean Implements ITreeViewData.zCalculatedFromXY
        Return True
    End Function

    Public Property objectPlanItemID As String Implements ITreeViewData.objectPlanItemID
        Get
            Return _objectPlanItemID.text
        End Get
        Set(value As String)
            _objectPlanItemID.text = value
        End Set
    End Property

    ''' <summary>
    ''' The result depends only on this object's two scale combos; the data argument is not read.
    ''' </summary>
    Public Function findscale(data As clsObjectPlanDataCollection) As clsLabelsCanoScale Implements ITreeViewData.findscale
        Dim scaling As New clsLabelsCanoScale
        scaling.cboScale = cboScale.text
        scaling.cboScaleOption = cboScaleOption.text
        Return scaling
    End Function

    ''' <summary>
    ''' Does nothing and returns False unless data.updateFromForm is set. Otherwise it builds plot
    ''' variables for live rows and hands them to clsScaffoldPlot only when drawToModelSpace is
    ''' True. It returns True even when the list is empty or nothing is sent to the drawer.
    ''' </summary>
    Public Function draw(data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.draw
        Dim myplotList As New List(Of clsObjectPlotVariables)
        Dim plotVar As clsObjectPlotVariables
        ' The header style acts as the fallback for rows whose own label style cannot be found.
        Dim defaultStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboStyle.text)
        Dim myscaleInfo As New clsLabelsCanoScale
        myscaleInfo.cboScale = cboScale.text
        myscaleInfo.cboScaleOption = cboScaleOption.text
        ' The scale is worked out once and shared by every row.
        Dim scale As Double = myscaleInfo.returnScale

        If data.updateFromForm Then
            For Each plotGridVar In gridVar
                If plotGridVar.ideleted.text <> "1" Then
                    plotVar = createPlotVariable(plotGridVar, defaultStyle, scale)
                    myplotList.Add(plotVar)
                End If
            Next

            If data.drawToModelSpace = True Then
                Dim myDrawer As New clsScaffoldPlot
                myDrawer.drawOjectLabels(myplotList, data.drawToModelSpace, data.singleItemDraw, "")
            End If

            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds one row's plot data from the row's own label style, the header's surface and the
    ''' shared scale. It orders the endpoints so that x1,y1 is the higher end, and stores the level,
    ''' slope percentage and 1-in-N ratio under named plot keys.
    ''' </summary>
    Public Function createPlotVariable(data As DATfrmObjectSlopesFLEX, defaultStyle As clsPlotDrawAllItems, scaling As Double) As clsObjectPlotVariables
        Dim myvar As New clsObjectPlotVariables
        Dim mylabelstyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(data.cboLabelStyle.text)
        ' The surface comes from the header, so every row is measured on the same surface.
        Dim surfaceID As Integer = zdat.mysurface.findSurface(cboSurface1.text)

        With myvar
            .scale = scaling
            .isSlope = True
            .rotate = 0#

            ' Falls back to the caller's style when the row's own style cannot be found.
            If mylabelstyle Is Nothing Then
                .labelStyle = defaultStyle
            Else
                .labelStyle = mylabelstyle
            End If

            ' The draw dictionary records the style ID, the row's entry number and the owning plan
            ' item ID; Val gives 0 when that ID is empty or non-numeric.
            Dim mydicDraw As New clsDictDATfrmObjectSlopes3054
            .dictDraw = mydicDraw
            mydicDraw.xxxPlotStyleID12 = .labelStyle.internalID
            mydicDraw.xxxPointNumber21 = data.txtEntry.Value
            mydicDraw.xxxObjectPlanListID8 = Val(Me.objectPlanItemID)

            Dim plotDrawing As New clsPlotDrawAllItems

            With plotDrawing

                ' z is the height at the first stored endpoint and z2 at the second; "plslevel3"
                ' always gets z, whichever way the ends are ordered below.
                Dim z As Double = zdat.mysurface.getHeight(surfaceID, data.txtX1.Value, data.txtY1.Value)
                Dim z2 As Double = zdat.mysurface.getHeight(surfaceID, data.txtX2.Value, data.txtY2.Value)

                .addToPlotVarDouble("plslevel3", z)

                .addToPlotVarInteger("plItem", data.txtEntry.Value)

                .addToPlotVarString("plBlank", "")

                Dim dist As Double = myutilities.distance(data.txtX1.Value, data.txtY1.Value, data.txtX2.Value, data.txtY2.Value)

                ' Puts the higher end in x1,y1. Example: z=12 and z2=10 keep the stored order,
                ' while z=10 and z2=12 swap it. On equal heights the second stored end becomes x1.
                If z2 < z Then
                    myvar.x1 = data.txtX1.Value
                    myvar.y1 = data.txtY1.Value
                    myvar.x2 = data.txtX2.Value
                    myvar.y2 = data.txtY2.Value
                Else
                    myvar.x2 = data.txtX1.Value
                    myvar.y2 = data.txtY1.Value
                    myvar.x1 = data.txtX2.Value
                    myvar.y1 = data.txtY2.Value
                End If

                .addToPlotVarDouble("plsX1", myvar.x1)
                .addToPlotVarDouble("plsY2", myvar.y1)

                ' Rise over run, with a zero-length guard against division by zero. Example: ends
                ' 50 apart with heights 12 and 10 give slope 0.04, stored as 4 percent and as 1 in
                ' 25.
                Dim slope As Double = If(dist = 0, 0, Math.Abs(z - z2) / dist)

                .addToPlotVarDouble("plsSlope%-8", slope * 100)

                ' Zero slope, from equal heights or coincident ends, is written as "Flat", since
                ' 1/slope would be infinite.
                If slope = 0 Then
                    .addToPlotVarString("plsSlope1in-9", "Flat")
                Else
                    .addToPlotVarDouble("plsSlope1in-9", 1 / slope)
                End If

                .addToPlotVarString("plText1", data.Text1.text)
                .addToPlotVarString("plText2", data.text2.text)

                ' The collected plot values are attached to the returned object, so later calls on
                ' plotDrawing are not needed.
                myvar.plotVar = .plotVar

            End With

        End With

        Return myvar

    End Function

    ''' <summary>
    ''' Returns False, so grip editing makes no change to this object.
    ''' </summary>
    Public Function gripEdit(x As Double, y As Double, data As clsDictionaryDraw, myobj As List(Of clsMyObjectCollection), thecache As clsAutocadEntities, vp As clsARDViewport, entity As RoadsDrainsCommunicator.clsAutocadEntityReturn) As Boolean Implements ITreeViewData.gripEdit
        Return False
    End Function

    Public Function deleteUserItems(data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.deleteUserItems
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Returns False; this object removes no drawing entities itself.
    ''' </summary>
    Public Function deleteDrawEntities(data As clsObjectPlanDataCollection) As Boolean Implements ITreeViewData.deleteDrawEntities
        Return False
    End Function

    Public Property node As TreeNode Implements ITreeViewData.node
        Get
            Throw New NotImplementedException()
        End Get
        Set(value As TreeNode)
            Throw New NotImplementedException()
        End Set
    End Property

    ''' <summary>
    ''' Reads always come from fid(), and the setter stores nothing.
    ''' </summary>
    Private Property ITreeViewData_FID As Integer Implements ITreeViewData.FID
        Get
            Return Me.fid
        End Get
        Set(value As Integer)

        End Set
    End Property

    ''' <summary>
    ''' Sets the header layout: TYPE, GUID, objectPlanItemID, cboStyle, cboSurface1,
    ''' txtdCreatedScale, cboScale, chkAppend, cboScaleOption, txtsdescription, chkAutoZoom,
    ''' txtDWindowSize, txtICounter. New fields must go at the end to keep older saved strings
    ''' loading into the right fields.
    ''' </summary>
    Public Sub New()
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        ' TYPE is filled at once, so every saved header starts with this class's fid value.
        dataType.text = fid()
        formVar.Add(dataType)


        GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(GUID)

        _objectPlanItemID = New clsDataStorage("objectPlanItemID", "", controltype.nonformItem)
        formVar.Add(_objectPlanItemID)

        cboStyle = New clsDataStorage("cboStyle", "", controltype.combo, comboSpecial.labelStyleSurfaces29)
        formVar.Add(cboStyle)

        cboSurface1 = New clsDataStorage("cboSurface1", "", controltype.combo, comboSpecial.surfaces8)
        formVar.Add(cboSurface1)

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
    ''' Gives the object a new GUID on its first save, and later saves keep it. Only header fields
    ''' are written here; rows are not included.
    ''' </summary>
    Public Function makestring() As String
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If

        Dim sb As New System.Text.StringBuilder

        For Each mydata In formVar
            appendItem(sb, mydata.text)
        Next

        Return sb.ToString
    End Function

    ''' <summary>
    ''' Splits a saved line on "|" and loads the pieces by position.
    ''' </summary>
    Public Sub breakstring(data As String)

        Dim avar() As String = Split(data, "|")
        breakstring(avar)


    End Sub

    ''' <summary>
    ''' The i-th piece goes to the i-th field. Extra pieces are ignored, and when there are fewer
    ''' pieces the remaining fields keep their current text.
    ''' </summary>
    Public Sub breakstring(avar() As String)

        For cnt = 0 To formVar.Count - 1
            If cnt > UBound(avar) Then
                Exit For
            Else
                With formVar(cnt)
                    .text = avar(cnt)
                    .computeValue(0)
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Reports each header field whose trimmed text differs from the same position in lastClass,
    ''' comparing without regard to case. Rows are not compared, and lastClass must have at least as
    ''' many fields as this object.
    ''' </summary>
    Public Sub compare(lastClass As DATfrmObjectSlopes, changeList As List(Of clsDataChecker), drawingName As String, roadname As String)

        For cnt = 0 To formVar.Count - 1

            If Trim(formVar(cnt).text) <> Trim(lastClass.formVar(cnt).text) Then
                Dim newchange As New clsDataChecker

                With newchange
                    .controlName = formVar(cnt).controlName
                    .currentValue = formVar(cnt).text
                    .lastValue = lastClass.formVar(cnt).text
                    .roadName = roadname
                    .drawingName = drawingName
                    .combo = formVar(cnt).combo
                End With
                changeList.Add(newchange)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds one row from pieces that are already split and appends it after any existing rows.
    ''' </summary>
    Public Sub breakGrid(avar() As String)
        Dim newdatagrid As New DATfrmObjectSlopesFLEX
        newdatagrid.breakstring(avar)
        gridVar.Add(newdatagrid)
    End Sub

    ''' <summary>
    ''' Writes the header line first, then one line per row in gridVar order, soft-deleted rows
    ''' included.
    ''' </summary>
    Public Sub makestring(output As List(Of String))
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If

        Dim sb As New System.Text.StringBuilder

        For Each mydata In formVar
            appendItem(sb, mydata.text)
        Next
        output.Add(sb.ToString)

        For Each griditem In gridVar
            output.Add(griditem.makestring())
        Next

    End Sub

    ''' <summary>
    ''' TYPE holds this value at index 0, and the row class writes 3055 there, so header and row
    ''' records differ in their first field.
    ''' </summary>
    Public Function fid() As Integer
        Return 3054
    End Function

    Private Function ITreeViewData_makeString() As String Implements ITreeViewData.makeString
        Throw New NotImplementedException()
    End Function

    Private Sub ITreeViewData_breakString(data As String) Implements ITreeViewData.breakString
        Me.breakstring(data)
    End Sub

    ''' <summary>
    ''' Joins the text from GETTEXT and the user description with a space.
    ''' </summary>
    Public Function writeToForm() As String Implements ITreeViewData.writeToForm
        Dim description As String = GETTEXT(-9999, "Object 2 Point Slopes")
        Return description & " " & txtsdescription.text
    End Function

    Private Sub ITreeViewData_makeString(output As List(Of String)) Implements ITreeViewData.makeString
        Me.makestring(output)
    End Sub

    Public Sub ITreeViewData_breakGrid(avar() As String) Implements ITreeViewData.breakGrid
        breakGrid(avar)
    End Sub

    Public Function description() As String Implements ITreeViewData.description
        Return txtsdescription.text
    End Function


    Public Function addThisQuickly() As String Implements ITreeViewData.addThisQuickly
        Throw New NotImplementedException()
    End Function

    ''' <summary>
    ''' Soft delete only: the row keeps its place and its number until removedDeleted runs.
    ''' </summary>
    Public Sub deleteOneItemByNumber(itemNum As Integer) Implements ITreeViewData.deleteOneItemByNumber
        deletePointByNumber(itemNum, False)
    End Sub

End Class

''' <summary>
''' One slope row with two XY endpoints, two free-text fields, its own label style, a scale, a
''' deleted flag and a GUID.
''' </summary>
Public Class DATfrmObjectSlopesFLEX
    Implements IGetGUID
    Implements IFlexWriter

    Public formVar As New List(Of clsDataStorage)
    Public GUID As clsDataStorage
    Public dataType As clsDataStorage
    Public txtEntry As clsDataStorage
    Public txtX1 As clsDataStorage
    Public txtY1 As clsDataStorage
    Public txtX2 As clsDataStorage
    Public txtY2 As clsDataStorage
    Public Text1 As clsDataStorage
    Public text2 As clsDataStorage
    Public cboLabelStyle As clsDataStorage
    Public txtDScale As clsDataStorage
    Public ideleted As clsDataStorage


    Public Property Flexwriter As Object Implements IFlexWriter.Flexwriter
        Get
            Throw New NotImplementedException()
        End Get
        Set(value As Object)
            Throw New NotImplementedException()
        End Set
    End Property

    ''' <summary>
    ''' Builds a new list of the non-Nothing formVar entries on every read.
    ''' </summary>
    Public Property list As List(Of IDataSource) Implements IFlexWriter.list

        Get
            Dim mylist As New List(Of IDataSource)
            For Each mydata In formVar
                If Not mydata Is Nothing Then
                    mylist.Add(mydata)
                End If
            Next
            Return mylist
        End Get

        Set(value As List(Of IDataSource))
            Throw New NotImplementedException()
        End Set

    End Property


    ''' <summary>
    ''' Sets the row layout: TYPE, GUID, txtEntry, txtX1, txtY1, txtX2, txtY2, Text1, text2,
    ''' cboLabelStyle, txtDScale, IDeleted. The saved text follows this order.
    ''' </summary>
    Public Sub New()
        dataType = New clsDataStorage("TYPE", "", controltype.nonformItem)
        dataType.text = fid()
        formVar.Add(dataType)

        GUID = New clsDataStorage("GUID", "", controltype.nonformItem)
        formVar.Add(GUID)

        txtEntry = New clsDataStorage("txtEntry", "", controltype.flexText)
        formVar.Add(txtEntry)

        txtX1 = New clsDataStorage("txtX1", "", controltype.flexText, -1)
        txtX1.setValueOpt(12, 3)
        formVar.Add(txtX1)

        txtY1 = New clsDataStorage("txtY1", "", controltype.flexText, -1)
        txtY1.setValueOpt(12, 3)
        formVar.Add(txtY1)

        txtX2 = New clsDataStorage("txtX2", "", controltype.flexText, -1)
        txtX2.setValueOpt(12, 3)
        formVar.Add(txtX2)

        txtY2 = New clsDataStorage("txtY2", "", controltype.flexText, -1)
        txtY2.setValueOpt(12, 3)
        formVar.Add(txtY2)

        Text1 = New clsDataStorage("Text1", "", controltype.flexText, comboSpecial.nothing0)
        formVar.Add(Text1)

        text2 = New clsDataStorage("text2", "", controltype.flexText, comboSpecial.nothing0)
        formVar.Add(text2)

        cboLabelStyle = New clsDataStorage("cboLabelStyle", "", controltype.flexCombo, comboSpecial.labelStyleSurfaces29)
        formVar.Add(cboLabelStyle)

        txtDScale = New clsDataStorage("txtDScale", "", controltype.flexText)
        formVar.Add(txtDScale)


        ideleted = New clsDataStorage("IDeleted", "", controltype.nonformItem)
        formVar.Add(ideleted)


    End Sub

    ''' <summary>
    ''' Gives the row a new GUID on its first save, so returnGUID returns empty text until then.
    ''' </summary>
    Public Function makestring() As String Implements IFlexWriter.makeString
        If Trim(GUID.text) = "" Then
            GUID.text = System.Guid.NewGuid.ToString
        End If

        Dim sb As New System.Text.StringBuilder

        For Each mydata In formVar
            appendItem(sb, mydata.text)
        Next

        Return sb.ToString
    End Function

    Public Sub breakstring(data As String)

        Dim avar() As String = Split(data, "|")
        breakstring(avar)


    End Sub

    ''' <summary>
    ''' Same rule as the header: pieces go to fields by position, and a short input leaves the
    ''' trailing fields, such as IDeleted, unchanged.
    ''' </summary>
    Public Sub breakstring(avar() As String)

        For cnt = 0 To formVar.Count - 1
            If cnt > UBound(avar) Then
                Exit For
            Else
                With formVar(cnt)
                    .text = avar(cnt)
                    .computeValue(0)
                End With
            End If
        Next
    End Sub

    ''' <summary>
    ''' Compares fields by position on trimmed text without regard to case, adding one
    ''' clsDataChecker for each difference.
    ''' </summary>
    Public Sub compare(lastClass As DATfrmObjectSlopesFLEX, changeList As List(Of clsDataChecker), drawingName As String, roadname As String)

        For cnt = 0 To formVar.Count - 1

            If Trim(formVar(cnt).text) <> Trim(lastClass.formVar(cnt).text) Then
                Dim newchange As New clsDataChecker

                With newchange
                    .controlName = formVar(cnt).controlName
                    .currentValue = formVar(cnt).text
                    .lastValue = lastClass.formVar(cnt).text
                    .roadName = roadname
                    .drawingName = drawingName
                    .combo = formVar(cnt).combo
                End With
                changeList.Add(newchange)
            End If
        Next

    End Sub

    Public Function fid() As Integer
        Return 3055
    End Function

    ''' <summary>
    ''' Returns the GUID text, which is empty for a row that has never been saved or loaded.
    ''' </summary>
    Public Function returnGUID() As String Implements IGetGUID.returnGUID
        Return GUID.text
    End Function

    Public Sub guidMatches(testGUID As String, gather As List(Of String)) Implements IGetGUID.guidMatches
        Throw New NotImplementedException()
    End Sub
End Class

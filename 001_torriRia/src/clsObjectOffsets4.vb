' Manages one plan of random offset labels: user-picked points that are labelled against two
' surfaces, an alignment and a label style. readIOBJ loads a saved file into the form values
' (formVar), the scaling settings and listofitems, and writeIOBJ saves them again in the same line
' layout. redraw turns listofitems into clsOffsetLabelPlot entries through setUpList and passes
' them to redrawIOBJ, which draws every entry in every viewport through a clsScaffoldforObjects.
' Each label is keyed by itemIDIOBJ and its point number through createLabelPlanObjectKey, and
' returnDeleted and findnearest use that key to check zdat.labelsdelete.
Option Compare Text

Imports System.Drawing.Drawing2D
Imports grassedAreas
Imports RoadsDrainsCommunicator
Imports devDept.Geometry
Imports devDept.Eyeshot.Entities

Public Class clsObjectOffsets4
    Implements IObjectPlan, IPartialKey
    Public cboStyle As New clsDataStorage("cboStyle", "", controltype.combo)
    Public cboSurface1 As New clsDataStorage("cboSurface1", "", controltype.combo)
    Public cboSUrfcae2 As New clsDataStorage("cboSUrfcae2", "", controltype.combo)
    Public txtdCreatedScale As New clsDataStorage("txtdCreatedScale", "", controltype.textbox)
    Public cboScale As New clsDataStorage("cboScale", "", controltype.combo)
    Public chkAppend As New clsDataStorage("chkAppend", "", controltype.check)
    Public cboScaleOption As New clsDataStorage("cboScaleOption", "", controltype.combo)
    Public txtsdescription As New clsDataStorage("txtsdescription", "", controltype.textbox)
    Public chkAutoZoom As New clsDataStorage("chkAutoZoom", "", controltype.check)
    Public txtDWindowSize As New clsDataStorage("txtDWindowSize", "", controltype.textbox)
    Public cboALignment As New clsDataStorage("cboALignment", "", controltype.combo)
    ''' <summary>
    ''' lastNo holds the last point number handed out by addnewpt; deleted holds "1" when the whole
    ''' plan is deleted, which redraw, redrawIOBJ and isdeletedIOBJ check.
    ''' </summary>
    Public lastNo As New clsDataStorage("", "", controltype.nonformItem)
    Public deleted As New clsDataStorage("", "", controltype.nonformItem)


    Public scaling As clsLabelsCanoScale
    Public listofitems As List(Of clsPlotItemRandomSurface5)


    Public formVar As List(Of clsDataStorage)
    Private _itemID As Integer

    Public Sub New()
        ' The order of these Add calls fixes each value's position in the saved form string,
        ' because breakstringIOBJ assigns the values by index. cboALignment comes first here even
        ' though it is declared last, so reordering or inserting entries would misread existing
        ' files.
        formVar = New List(Of clsDataStorage)
        formVar.Add(cboALignment)
        formVar.Add(cboStyle)
        formVar.Add(cboSurface1)
        formVar.Add(cboSUrfcae2)
        formVar.Add(txtdCreatedScale)
        formVar.Add(cboScale)
        formVar.Add(chkAppend)
        formVar.Add(cboScaleOption)
        formVar.Add(txtsdescription)
        formVar.Add(chkAutoZoom)
        formVar.Add(txtDWindowSize)
        formVar.Add(lastNo)
        formVar.Add(deleted)


        scaling = New clsLabelsCanoScale
        listofitems = New List(Of clsPlotItemRandomSurface5)

        ' This default window size applies only until breakstringIOBJ overwrites it with a value
        ' from a file.
        If zdat.myDefaults.isMetric() Then
            txtDWindowSize.setTextAndCompute("20", 20)
        Else
            txtDWindowSize.setTextAndCompute("50", 50)
        End If

    End Sub

    ''' <summary>
    ''' Builds an undelete entry headed by the translated "Offsets" text and the description,
    ''' listing each point whose label key is in zdat.labelsdelete. It returns Nothing rather than
    ''' an empty entry when no point matches.
    ''' </summary>
    Public Function returnDeleted(vp As clsARDViewport) As clsLabelUndelete
        Dim style As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboStyle.text)
        Dim returnObject As New clsLabelUndelete
        Dim undeleteLabel As String
        Dim key As String

        undeleteLabel = moduleGetTxt.GETTEXT(-9999, "Offsets")

        undeleteLabel += " " & txtsdescription.text

        returnObject.deleteHeading = undeleteLabel


        For Each offsetItem As clsPlotItemRandomSurface5 In listofitems


            Dim test As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(offsetItem.plotstyle)
            Dim plotstyletouse As clsPlotDrawAllItems

            ' A point's own plot style wins when it is found; otherwise the plan's cboStyle style
            ' is used.
            If test IsNot Nothing Then
                plotstyletouse = test
            Else
                plotstyletouse = style
            End If

            Dim dict As clsDictionaryDraw = createLabelPlanObjectKey(plotstyletouse, offsetItem.number, vp)
            ' The key leaves out the item unique ID, which is the same key form that findnearest
            ' tests against zdat.labelsdelete.
            key = dict.makeLookUpKeyNoitemUniqueID()

            If zdat.labelsdelete.hasKey(key) Then
                ' The matched item records its type, its parent plan and its delete key, so the
                ' undelete list can be traced back to this plan.
                offsetItem.dataType = objectPlanLabels.objOffsets4
                offsetItem.parentOffsets4 = Me
                offsetItem.deletekey = key
                returnObject.undeletes.Add(offsetItem)
            End If
        Next

        If returnObject.undeletes.Count > 0 Then Return returnObject Else Return Nothing
    End Function

    Public Sub deletefile()
        ' objectfilename may allocate a new ID if itemIDIOBJ is 0. Any exception from the delete,
        ' such as a missing file, is ignored.
        Dim filename As String = objectfilename()
        Try
            My.Computer.FileSystem.DeleteFile(filename)
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Values are applied by position to formVar, which has 13 entries. Extra values are ignored,
    ''' and missing ones leave fields unchanged: for example, an 11-field string leaves lastNo and
    ''' deleted as they were.
    ''' </summary>
    Public Sub breakstringIOBJ(data As String) Implements IObjectPlan.breakstringIOBJ
        Dim values() As String = Split(data, "|")


        For x = 0 To formVar.Count - 1
            If Not x > UBound(values) Then
                formVar(x).text = values(x)
                formVar(x).computeValue(0)
            End If
        Next

    End Sub

    Public Sub deleteitemIOBJ(itemnum As Integer) Implements IObjectPlan.deleteitemIOBJ

    End Sub

    Public Property itemIDIOBJ As Integer Implements IObjectPlan.itemIDIOBJ
        Get
            Return _itemID
        End Get
        Set(value As Integer)
            _itemID = value
        End Set
    End Property

    Public Function makeformstringIOBJ() As String Implements IObjectPlan.makeformstringIOBJ
        Dim returnString As String
        ' The display name is the translated "Random Offsets" text followed by the description.
        Dim randomOffset As String = GETTEXT(-9999, "Random Offsets")
        returnString = randomOffset & " " & txtsdescription.text
        Return returnString
    End Function

    Public Function makestringIOBJ() As String Implements IObjectPlan.makestringIOBJ
        Dim data As New System.Text.StringBuilder
        data.Append(2)
        data.Append("/*\")

        For Each textitem As clsDataStorage In formVar
            appendItem(data, textitem.text)
        Next
        Return data.ToString

    End Function

    Public Sub readIOBJ(specifiedfile As String) Implements IObjectPlan.readIOBJ
        Dim data() As String = IO.File.ReadAllLines(specifiedfile)
        readIOBJ(data)
    End Sub

    Public Sub readIOBJ(data() As String) Implements IObjectPlan.readIOBJ

        ' Clearing first means a re-read replaces the points instead of appending to them.
        listofitems.Clear()
        Dim datatoBreakUp() As String
        Dim theitem As clsPlotItemRandomSurface5
        For x = 1 To UBound(data)
            datatoBreakUp = Split(data(x), "/*\")
            Select Case datatoBreakUp(0)
                Case 2
                    Me.breakstringIOBJ(datatoBreakUp(1))
                Case 3
                    theitem = New clsPlotItemRandomSurface5
                    listofitems.Add(theitem)
                    theitem.breakstring(datatoBreakUp(1))
                Case 4
                    scaling.breakstring(datatoBreakUp(1))
            End Select
        Next

    End Sub

    ''' <summary>
    ''' Surfaces and the alignment are resolved once, and then one clsOffsetLabelPlot is built per
    ''' point. It returns an empty list when the alignment is not found (index 0 or less), and it
    ''' skips a point when neither its own style nor plotsyle resolves.
    ''' </summary>
    Public Function setUpList(ptlist As List(Of clsPlotItemRandomSurface5), surface1 As String, surface2 As String, plotsyle As String, alignment As String) As List(Of IlabelsPlot)
        Dim returnpts As New List(Of IlabelsPlot)
        Dim offsetPoitn As clsOffsetLabelPlot

        Dim baseStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(plotsyle)
        Dim referenceStyle As clsPlotDrawAllItems
        Dim surf1 As Integer = zdat.mysurface.findSurface(surface1)
        Dim surf2 As Integer = zdat.mysurface.findSurface(surface2)
        Dim alignmentx As Integer = myalign.findAlignment(alignment)
        If alignmentx <= 0 Then Return returnpts

        If logIsOn Then logmessage("Offsets setuplist", txtsdescription.text & " " & surface1 & " " & surface2 & " " & alignment & " " & plotsyle)

        For Each ptitem As clsPlotItemRandomSurface5 In ptlist
            Dim possibleStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(ptitem.plotstyle)

            If possibleStyle Is Nothing Then
                referenceStyle = baseStyle
            Else
                referenceStyle = possibleStyle
            End If
            If referenceStyle IsNot Nothing Then
                offsetPoitn = New clsOffsetLabelPlot
                With offsetPoitn
                    .x = ptitem.x
                    .y = ptitem.y
                    .surf1 = surf1
                    .surf2 = surf2
                    .alignNo = alignmentx
                    .text1 = ptitem.text1
                    .text2 = ptitem.text2
                    .plotStyle = referenceStyle
                    .pointNO = ptitem.number
                End With
                returnpts.Add(offsetPoitn)
                ' computeDerivedValues runs after the Add; the list holds the same object, so the
                ' derived values still appear in returnpts.
                offsetPoitn.computeDerivedValues()

            End If
        Next

        Return returnpts

    End Function

    Public Sub redraw(vp As List(Of clsARDViewport), notScale As Double, updateflag As Boolean, removeEdits As Boolean)
        Dim pointtoPlot As List(Of IlabelsPlot)
        ' A deleted plan is redrawn with an empty list, so no labels are drawn for it.
        If deleted.text = "1" Then
            pointtoPlot = New List(Of IlabelsPlot)
        Else
            pointtoPlot = setUpList(listofitems, cboSurface1.text, cboSUrfcae2.text, cboStyle.text, cboALignment.text)
        End If


        If logIsOn Then logmessage("Offset Redraw", "ALL")
        redrawIOBJ(vp, notScale, updateflag, removeEdits, pointtoPlot, False)

    End Sub

    ''' <summary>
    ''' A Nothing viewport list is replaced by a single default viewport. Each viewport is set up,
    ''' every point is drawn with its own key, and the result is plotted to that viewport. Model
    ''' space is plotted once after the loop, and the drawing is refreshed only when updateflag is
    ''' set.
    ''' </summary>
    Public Sub redrawIOBJ(vp As List(Of clsARDViewport), scaleNotUsed As Double, updateflag As Boolean, removeEdits As Boolean, specifiedList As List(Of IlabelsPlot), singlepoint As Boolean) Implements IObjectPlan.redrawIOBJ

        If vp Is Nothing Then
            vp = New List(Of clsARDViewport)
            vp.Add(New clsARDViewport)
        End If
        Dim holder As New clsScaffoldforObjects
        holder.initialise(vp)
        holder.partialKeyClass = Me

        Dim labelStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboStyle.text)
        Dim surface1 = zdat.mysurface.findSurface(cboSurface1.text)
        Dim surface2 = zdat.mysurface.findSurface(cboSUrfcae2.text)
        Dim level1 As Double
        Dim level2 As Double
        Dim tslope As clsSurfaceSlope
        Dim myplotsettings As New clsPlotSettings99
        Dim listOfObjectCOllections As New List(Of clsMyObjectCollection)
        Dim x1, x2, y1, y2 As Double
        Dim alignmentx As Integer = myalign.findAlignment(cboALignment.text)
        Dim currentScale As Double = scaling.returnScale()
        Dim dictVParam As New clsDataHolder
        Dim ptoplot As New List(Of IlabelsPlot)
        Dim offsetPoitn As clsOffsetLabelPlot
        Dim cache As Boolean = True
        cache = True
        Dim dic As clsDictionaryDraw
        Dim singleRedraw = singlepoint
        ptoplot = specifiedList
        ' ptoplot is the caller's list, not a copy, so a deleted plan empties the caller's list.
        If deleted.text = "1" Then ptoplot.Clear()

        For Each vpx As clsARDViewport In holder.vp
            ' A single-point redraw passes a different second argument to setupvp than a full
            ' redraw does.
            If singleRedraw Then
                holder.setupvp(vpx, "sfrgsetryhn23%", dictVParam)
            Else
                holder.setupvp(vpx, "", dictVParam)
            End If

            For Each pt As IlabelsPlot In ptoplot
                ' Each entry must be a clsOffsetLabelPlot, as setUpList produces.
                offsetPoitn = pt
                dic = createLabelPlanObjectKey(offsetPoitn.plotStyle, offsetPoitn.pointNO, vpx)
                holder.draw(pt, vpx, currentScale, removeEdits, myplotsettings, offsetPoitn.tslope, dic, cache)
            Next

            holder.plottoVP()
            ' Paper-space viewports get their layers frozen in the layout, and the layer list is
            ' saved per viewport GUID and plan ID.
            If holder.ISpAPER Then
                Dim test = readVPLayers(vpx.csdInternlVPGUID, itemIDIOBJ)
                clsACW.freezeLayerInLayout(holder.currentlist, vpx.LayoutName10, vpx.viewPortHandle6)
                saveVPLayers(vpx.csdInternlVPGUID, holder.currentlist, itemIDIOBJ)
            End If
        Next

        holder.plottomodelspace()

        If updateflag Then
            clsACW.SetUpdateFlag()
            clsACW.updateDrawing()
        End If

    End Sub

    ''' <summary>
    ''' Writes one oldName per line to datafolder\ObjectPlans\&lt;itemID&gt;_&lt;guid&gt;;
    ''' readVPLayers reads the same path.
    ''' </summary>
    Public Sub saveVPLayers(guid As String, layers As List(Of clsMatchedStrings), itemIDIOBJ As Integer)
        Dim lyrsName As String = pbFixed(zdat.filePaths.datafolder) & "ObjectPlans\"
        lyrsName &= itemIDIOBJ.ToString & "_" & guid
        Dim layerstring As New List(Of String)
        For Each layr As clsMatchedStrings In layers
            layerstring.Add(layr.oldName)
        Next
        IO.File.WriteAllLines(lyrsName, layerstring.ToArray)
    End Sub

    Public Function readVPLayers(guid As String, itemIDIOBJ As Integer) As List(Of String)
        Dim lyrsName As String = pbFixed(zdat.filePaths.datafolder) & "ObjectPlans\"
        lyrsName &= itemIDIOBJ.ToString & "_" & guid
        ' A missing layer file gives an empty list rather than an error.
        If Not PBFileExists(lyrsName) Then Return New List(Of String)
        Dim objinfo() As String = IO.File.ReadAllLines(lyrsName)
        Dim returnlist As New List(Of String)
        returnlist.AddRange(objinfo)
        Return returnlist
    End Function

    ''' <summary>
    ''' Turns the bearing a quarter turn (pi/2 radians): a positive offset subtracts, and a zero or
    ''' negative offset adds. For example, bearing 0 with offset 5 gives -1.5708.
    ''' </summary>
    Public Function textangleRandomOffsets(offset As Double, bearing As Double) As Double
        If offset > 0 Then
            Return bearing - 1.570796326794895
        Else
            Return bearing + 1.570796326794895
        End If
    End Function

    Public Sub addnewpt(x As Double, y As Double)

        Dim newpt As clsPlotItemRandomSurface5 = createPoint(x, y)
        newpt.scale = scaling.returnScale()
        ' Val of empty text is 0, so the first point is numbered 1. When lastNo is "7", the new
        ' point gets 8 and lastNo becomes "8".
        lastNo.text = Val(lastNo.text) + 1
        newpt.number = lastNo.text
        listofitems.Add(newpt)
        Dim list As New List(Of clsARDViewport)
        list.Add(New clsARDViewport)
        Dim ptoplot As List(Of IlabelsPlot) = createOneOffList(newpt)

        ' Only the new point is drawn, in a default viewport, and the drawing is refreshed.
        redrawIOBJ(list, scaling.returnScale(), True, False, ptoplot, True)
    End Sub

    Public Function createOneOffList(newpt As clsPlotItemRandomSurface5) As List(Of IlabelsPlot)
        Dim li As New List(Of clsPlotItemRandomSurface5)
        li.Add(newpt)
        Dim retunList = setUpList(li, cboSurface1.text, cboSUrfcae2.text, cboStyle.text, cboALignment.text)
        Return retunList
    End Function


    ''' <summary>
    ''' The key carries the plan type, the plan ID, the style ID, the viewport entries and the point
    ''' number. A Nothing style leaves the style ID unset, as PartialKey and findnearest require.
    ''' </summary>
    Public Function createLabelPlanObjectKey(plotstyle As clsPlotDrawAllItems, pointno As Integer, vp As clsARDViewport) As clsDictionaryDraw
        Dim dict As New clsDictionaryDraw(DictionaryDraw.planLabels16)
        dict._planObjectType4.text = CStr(objectPlanLabels.objOffsets4)
        dict._ObjectPlanListID8.text = CStr(itemIDIOBJ)
        If plotstyle IsNot Nothing Then dict.labelStyleID12 = plotstyle.internalID
        clsACW.addvpentries(vp, dict)
        dict._randomLabelItemNumber21.text = pointno
        Return dict
    End Function


    Public Sub addValuesForPlotting(plotstyle As clsPlotDrawAllItems, x As Double, y As Double, level1 As Double, level2 As Double _
                                    , slope As Double, slopebear As Double, text1 As String, text2 As String, chainage As Double, offset As Double)
        With plotstyle
            ' Clearing first stops values from an earlier label from carrying over into this one.
            .clearData()
            .addToPlotVarDouble("plsX1", x)
            .addToPlotVarDouble("plsY2", y)
            .addToPlotVarDouble("plslevel3", level1)
            .addToPlotVarDouble("plslevel4", level2)
            ' Depth, cut and fill all receive the same level1 - level2 difference.
            .addToPlotVarDouble("plsdepth5", level1 - level2)
            .addToPlotVarDouble("pls-cut-6", level1 - level2)
            .addToPlotVarDouble("pls-fill-7", level1 - level2)
            ' A slope of 0.02 gives 2 percent and a 1-in value of 50. A zero slope is stored as
            ' "Flat", which avoids dividing by zero.
            .addToPlotVarDouble("plsSlope%-8", slope * 100)
            If slope = 0 Then
                .addToPlotVarString("plsSlope1in-9", "Flat")
            Else
                .addToPlotVarDouble("plsSlope1in-9", 1 / slope)
            End If
            .addToPlotVarString("plText1", text1)
            .addToPlotVarString("plText2", text2)
            .addToPlotVarDouble("plsSlopeBear-10", slopebear)
            .addToPlotVarDouble("plALCH", chainage)
            .addToPlotVarDouble("plALOFF", offset)

        End With
    End Sub

    Public Function createPoint(x As Double, y As Double) As clsPlotItemRandomSurface5
        Dim pt As New clsPlotItemRandomSurface5
        pt.x = x
        pt.y = y

        Return pt

    End Function

    Public Sub redrawOneIOBJ(itemnum As Integer) Implements IObjectPlan.redrawOneIOBJ

    End Sub

    ''' <summary>
    ''' Lines are written in this order: the file ID, the form values, the scaling, and then one
    ''' prefix-3 line per point. A blank file name falls back to objectfilename.
    ''' </summary>
    Public Sub writeIOBJ(specifiedfile As String) Implements IObjectPlan.writeIOBJ
        Dim alldata As New List(Of String)

        alldata.Add(fidIOBJ())
        alldata.Add(makestringIOBJ())
        alldata.Add(objectPlanLabels.objOffsets4 & "/*\" & scaling.makeString)
        Dim datalocation As String
        For Each item As clsPlotItemRandomSurface5 In listofitems
            alldata.Add(3 & "/*\" & item.makeardstring)
        Next

        If Trim(specifiedfile) <> "" Then
            datalocation = specifiedfile
        Else
            datalocation = objectfilename()
        End If
        IO.File.WriteAllLines(datalocation, alldata.ToArray)
    End Sub

    Public Function objectfilename() As String
        Dim offSetFileName As String = pbFixed(zdat.filePaths.datafolder) & "ObjectPlans\"
        ' This assignment stores the new ID in the plan, so later saves and layer files reuse it.
        If itemIDIOBJ = 0 Then itemIDIOBJ = modStandardRoutines.getNextPlotItemID()
        offSetFileName = offSetFileName & itemIDIOBJ & ".objplan"
        Return offSetFileName
    End Function

    Public Function fidIOBJ() As Integer Implements IObjectPlan.fidIOBJ
        ' This ID is written as the first line of the file, and readIOBJ skips that line.
        Return 4
    End Function


    ''' <summary>
    ''' Returns the first point with the given number, or Nothing if no point has it.
    ''' </summary>
    Public Function returnEntry(number As Integer) As clsPlotItemRandomSurface5
        For Each pitem As clsPlotItemRandomSurface5 In listofitems
            If pitem.number = number Then Return pitem
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' Removes only the first point with the given number; it does nothing when none matches.
    ''' </summary>
    Public Sub deleteEntry(number As Integer)
        Dim delitem As clsPlotItemRandomSurface5 = Nothing
        For Each pitem As clsPlotItemRandomSurface5 In listofitems
            If pitem.number = number Then
                delitem = pitem
                Exit For
            End If
        Next

        If delitem IsNot Nothing Then listofitems.Remove(delitem)
    End Sub
    ''' <summary>
    ''' Returns an index into listofitems, not a point number. Points whose key is in the delete
    ''' list are skipped, and the result is 0 when the list is empty or every point is deleted.
    ''' </summary>
    Public Function findnearest(x As Double, y As Double) As Integer
        Dim small As Double = 1.0E+30
        Dim dist As Double
        Dim selected As Integer
        For koint = 0 To listofitems.Count - 1
            Dim dict = createLabelPlanObjectKey(Nothing, listofitems(koint).number, Nothing)
            Dim dictkey As String = dict.makeLookUpKeyNoitemUniqueID()
            If zdat.labelsdelete.delete.Contains(dictkey) Then Continue For
            dist = myUtility.distance(x, y, listofitems(koint).x, listofitems(koint).y)
            If dist < small Then
                small = dist
                selected = koint
            End If
        Next
        Return selected
    End Function

    ''' <summary>
    ''' Assumes the grid rows follow the order of listofitems. The cell is selected only if it is
    ''' visible, a selection error is ignored, and the search stops at the first match.
    ''' </summary>
    Public Sub setInitialRow(flex As DataGridView, pointno As Integer)
        Dim row As Integer = -1
        For Each point In listofitems
            row += 1
            If point.number = pointno Then
                If flex.Rows(row).Cells(0).Visible = True Then

                    Try
                        flex.CurrentCell = flex.Rows(row).Cells(0)
                    Catch ex As Exception

                    End Try
                End If
                Return
            End If
        Next
    End Sub

    Public Function PartialKey(vp As clsARDViewport, dataholder As clsDataHolder) As clsDictionaryDraw Implements IPartialKey.PartialKey
        ' Point number 0 and no style give a key shared by the whole plan within the viewport.
        Return createLabelPlanObjectKey(Nothing, 0, vp)
    End Function

    Public Sub addCopyToDescriptionIOBJ() Implements IObjectPlan.addCopyToDescriptionIOBJ
        ' A copied plan gets " Copy" appended to its description, so it can be told apart from the
        ' source.
        txtsdescription.text = txtsdescription.text & " " & "Copy"
    End Sub

    Public Function isdeletedIOBJ() As Boolean Implements IObjectPlan.isdeletedIOBJ
        If deleted.text = "1" Then Return True
        Return False
    End Function
End Class

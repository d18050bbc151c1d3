Option Compare Text
Imports torriRia.clsACW
Imports torriRia.modEnums
Imports torriRia.modPublics
Imports torriRia.modStandardRoutines
Imports RoadsDrainsCommunicator.DBACommands
Imports RoadsDrainsCommunicator
Imports System.Text
Imports System.IO
Imports System.Windows.Forms

Public Class clsObjectPoints1
    Implements IObjectPlan
    Implements IPartialKey

    Public cboStyle As New clsDataStorage("cboStyle", "", controltype.combo)
    Public cboSurface1 As New clsDataStorage("cboSurface1", "", controltype.combo)
    ''' <summary>
    ''' Fields declared further down are initialised before this body runs, so formVar and the other
    ''' storage entries already exist here even though their declarations come later.
    ''' </summary>
    Sub New()
        cboSurface1.surfaceLookUp = True
        cboSUrfcae2.surfaceLookUp = True

        ' The order of these Adds sets the field positions that makestringIOBJ writes and
        ' breakstringIOBJ reads, so inserting or reordering entries shifts every later value in
        ' existing saved files.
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
        previousItems = New List(Of clsPlotItemRandomSurface5)
        ' The default viewport window size is 20 for metric defaults and 50 otherwise.
        If zdat.myDefaults.isMetric Then
            txtDWindowSize.setTextAndCompute("20", 20)
        Else
            txtDWindowSize.setTextAndCompute("50", 50)
        End If

    End Sub
    ''' <summary>
    ''' Builds the undelete list for this object by rebuilding each point's label key and checking
    ''' whether zdat.labelsdelete holds it; matching points are tagged with this object and their
    ''' key, and Nothing is returned when no point matches.
    ''' </summary>
    Public Function returnDeleted(vp As clsARDViewport) As clsLabelUndelete
        Dim p1 As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboStyle.text)
        Dim label As clsDictionaryDraw

        Dim un As New clsLabelUndelete
        Dim pp As clsPlotDrawAllItems
        Dim s As String
        s = GETTEXT(-9999, "Points")
        s = s + " " + txtsdescription.text
        un.deleteHeading = s
        For Each p As clsPlotItemRandomSurface5 In listofitems
            pp = zdat.localPlotItems.getstyle(p.plotstyle)
            Dim ps As clsPlotDrawAllItems
            ' The point's own style wins; when looking it up yields Nothing, for example after
            ' addnewpt sets an empty style, the object's cboStyle style is used so the key matches
            ' the one redrawIOBJ drew with.
            If pp IsNot Nothing Then ps = pp Else ps = p1
            label = createLabelPlanObjectKey(ps, p.number, vp)
            Dim key As String = label.makeLookUpKeyNoitemUniqueID
            If zdat.labelsdelete.hasKey(key) Then
                p.dataType = objectPlanLabels.objPoints1
                p.parentPts1 = Me
                p.deletekey = key
                un.undeletes.Add(p)
            End If
        Next
        If un.undeletes.Count > 0 Then Return un
        Return Nothing
    End Function

    Public formVar As New List(Of clsDataStorage)
    Public cboSUrfcae2 As New clsDataStorage("cboSUrfcae2", "", controltype.combo)

    Public txtdCreatedScale As New clsDataStorage("txtdCreatedScale", "", controltype.textbox)
    Public cboScale As New clsDataStorage("cboScale", "", controltype.combo)
    Public chkAppend As New clsDataStorage("chkAppend", "", controltype.check)
    Public cboScaleOption As New clsDataStorage("cboScaleOption", "", controltype.combo)
    Public txtsdescription As New clsDataStorage("txtsdescription", "", controltype.textbox)
    Public chkAutoZoom As New clsDataStorage("chkAutoZoom", "", controltype.check)
    Public txtDWindowSize As New clsDataStorage("txtDWindowSize", "", controltype.textbox)

    ''' <summary>
    ''' These entries are not shown on the form but are still saved through formVar: lastNo is the
    ''' last point number issued and deleted is "1" when the whole object is deleted.
    ''' </summary>
    Public lastNo As New clsDataStorage("", "", controltype.nonformItem)
    Public deleted As New clsDataStorage("", "", controltype.nonformItem)

    Public scaling As clsLabelsCanoScale
    Public listofitems As List(Of clsPlotItemRandomSurface5)
    Private _itemID As Integer
    Public previousItems As List(Of clsPlotItemRandomSurface5)
    ''' <summary>
    ''' Copies only the references, so previousItems and listofitems share the same point objects,
    ''' and later edits to a point's fields show in both lists.
    ''' </summary>
    Public Sub createPrevious()
        previousItems = New List(Of clsPlotItemRandomSurface5)
        For Each p1 In listofitems
            previousItems.Add(p1)
        Next
    End Sub
    ''' <summary>
    ''' Assignment is by position: with data "a|b", cboStyle gets "a" and cboSurface1 gets "b".
    ''' Entries beyond the supplied parts keep their current values, and extra parts are ignored.
    ''' </summary>
    Public Sub breakstringIOBJ(ByVal data As String) Implements IObjectPlan.breakstringIOBJ
        Dim parts() As String = Split(data, "|")

        For I = 0 To formVar.Count - 1
            If I <= UBound(parts) Then
                formVar(I).text = parts(I)
                formVar(I).computeValue()
            End If

        Next
    End Sub

    ''' <summary>
    ''' Any error during the delete is swallowed. objectfilename may assign a new item ID if none is
    ''' set yet.
    ''' </summary>
    Public Sub deletefile()

        Dim fname As String = objectfilename()
        Try
            My.Computer.FileSystem.DeleteFile(fname)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub deleteitemIOBJ(itemnum As Integer) Implements IObjectPlan.deleteitemIOBJ

    End Sub

    Public Property itemIDIOBJ() As Integer Implements IObjectPlan.itemIDIOBJ
        Get
            Return _itemID
        End Get
        Set(value As Integer)
            _itemID = value
        End Set
    End Property
    ''' <summary>
    ''' Caption text for this object, made of the localised "Random Points" and the description.
    ''' </summary>
    Public Function makeformstringIOBJ() As String Implements IObjectPlan.makeformstringIOBJ
        Dim s As String
        s = GETTEXT(-9999, "Random Points")

        s = s + " " + txtsdescription.text
        Return s
    End Function
    Public Function makestringIOBJ() As String Implements IObjectPlan.makestringIOBJ
        Dim sb As New StringBuilder
        sb.Append(2)
        sb.Append("/*\")
        For Each d In formVar
            appendItem(sb, d.text)
        Next
        Return sb.ToString
    End Function
    Public Sub readIOBJ(specifiedfile As String) Implements IObjectPlan.readIOBJ
        Dim data() As String = File.ReadAllLines(specifiedfile)
        readIOBJ(data)
    End Sub

    ''' <summary>
    ''' Loading replaces the current points. Index 0 is skipped because writeIOBJ puts the fidIOBJ
    ''' header there, and lines with an unrecognised tag are ignored.
    ''' </summary>
    Public Sub readIOBJ(data() As String) Implements IObjectPlan.readIOBJ
        listofitems.Clear()
        For I = 1 To UBound(data)


            Dim parts() As String = Split(data(I), "/*\")
            Select Case parts(0)
                Case "2"
                    breakstringIOBJ(parts(1))
                Case "3"
                    Dim p As New clsPlotItemRandomSurface5
                    listofitems.Add(p)
                    p.breakstring(parts(1))
                Case "4"
                    scaling.breakstring(parts(1))
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Surface names are turned into indexes once for all points. A point is skipped when neither
    ''' its own style nor the object style resolves, so the result can be shorter than ptlist.
    ''' </summary>
    Function setUpList(ptlist As List(Of clsPlotItemRandomSurface5), surface1 As String, surface2 As String, plotsyle As String) As List(Of IlabelsPlot)
        Dim listLabels As New List(Of IlabelsPlot)
        Dim pt As clsRandomPtPlot

        Dim pStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(plotsyle)
        Dim mystyle As clsPlotDrawAllItems

        Dim surfacep1 As Integer = zdat.mysurface.findSurface(surface1)
        Dim surface2p As Integer = zdat.mysurface.findSurface(surface2)
        If logIsOn Then logmessage("Points setuplist", txtsdescription.text + " " + surface1 + " " + surface2 + " " + plotsyle)
        For Each p As clsPlotItemRandomSurface5 In ptlist
            Dim p2 As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(p.plotstyle)
            If p2 Is Nothing Then mystyle = pStyle Else mystyle = p2
            If mystyle IsNot Nothing Then
                pt = New clsRandomPtPlot
                With pt
                    .x = p.x
                    .y = p.y
                    .surf1 = surfacep1
                    .surf2 = surface2p
                    .text1 = p.text1
                    .text2 = p.text2
                    .plotStyle = mystyle
                    .pointNO = p.number
                End With
                listLabels.Add(pt)
                pt.computeDerivedValues()
            End If
        Next
        Return listLabels
    End Function

    ''' <summary>
    ''' A deleted object still goes through redrawIOBJ with an empty list, so the per-viewport
    ''' scaffold steps still run while no point labels are drawn.
    ''' </summary>
    Public Sub redraw(vp As List(Of clsARDViewport), notScale As Double, updateflag As Boolean, removeEdits As Boolean)
        Dim ll As List(Of IlabelsPlot)

        If deleted.text = "1" Then
            ll = New List(Of IlabelsPlot)
        Else
            ll = setUpList(listofitems, cboSurface1.text, cboSUrfcae2.text, cboStyle.text)
        End If
        If logIsOn Then logmessage("PointRedraw", "ALL")
        redrawIOBJ(vp, notScale, updateflag, removeEdits, ll, False)
    End Sub
    ''' <summary>
    ''' For each viewport the scaffold is set up, every label is drawn with its own key, layers are
    ''' cloned and the result is plotted. In paper space the layer list is frozen in the layout and
    ''' saved per viewport. Everything goes to model space at the end, and the drawing is refreshed
    ''' only when updateflag is set.
    ''' </summary>
    Public Sub redrawIOBJ(vp As List(Of clsARDViewport), notScale As Double, updateflag As Boolean, removeEdits As Boolean, specifiedList As List(Of IlabelsPlot), singlepoint As Boolean) Implements IObjectPlan.redrawIOBJ
        If logIsOn Then logmessage("PointRedraw", "Standard draw routine for everything " + specifiedList.Count.ToString + " " + singlepoint.ToString)
        Dim sf As New clsScaffoldforObjects
        sf.initialise(vp)
        sf.partialKeyClass = Me
        Dim pStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(cboStyle.text)

        Dim p1 As clsPlotDrawAllItems
        Dim x As Double
        Dim y As Double
        Dim ll As clsSurfaceSlope

        Dim dd As New clsPlotSettings99
        Dim scale As Double = Me.scaling.returnScale
        Dim fm As Boolean = True
        Dim label As clsDictionaryDraw
        Dim pp As Boolean
        Dim ddd As New clsDataHolder
        fm = True
        Dim ssingle = singlepoint
        Dim listLabels = specifiedList
        ' specifiedList is the caller's own list, so clearing it here empties the caller's list
        ' too.
        If deleted.text = "1" Then
            listLabels.Clear()
        End If
        For Each p As clsARDViewport In sf.vp
            If ssingle Then
                ' Single-point redraws pass a fixed non-empty string to setupvp, while full
                ' redraws pass an empty one.
                sf.setupvp(p, "aefasergf678", ddd)
            Else
                sf.setupvp(p, "", ddd)
            End If
            For Each lab As IlabelsPlot In listLabels
                ' The implicit conversion expects each entry to be a clsRandomPtPlot, which is the
                ' only type setUpList creates.
                Dim pn As clsRandomPtPlot = lab
                label = createLabelPlanObjectKey(pn.plotStyle, pn.pointNO, p)
                sf.draw(lab, p, scale, removeEdits, dd, Nothing, label, fm)
            Next
            sf.cloneLayers(p)
            sf.plottoVP()
            If sf.ISpAPER Then
                Dim mys As List(Of String) = readVPLayers(p.csdInternlVPGUID)
                freezeLayerInLayout(sf.currentlist, p.LayoutName10, p.viewPortHandle6)
                saveVPLayers(p.csdInternlVPGUID, sf.currentlist)


            End If


        Next

        sf.plottomodelspace()
        If updateflag Then
            SetUpdateFlag()
            updateDrawing()
        End If
    End Sub

    ''' <summary>
    ''' Redraws one point in one viewport by wrapping both in lists, using scale 1, keeping edits
    ''' and marking the call as a single-point draw.
    ''' </summary>
    Public Sub redraw(newpt As clsPlotItemRandomSurface5, thecache As clsAutocadEntities, vp As clsARDViewport, update As Boolean)
        If logIsOn Then logmessage("PointRedraw", "Single point redraw")

        Dim objectlist As New List(Of clsMyObjectCollection)
        Dim ll As List(Of IlabelsPlot)
        Dim p1 As New List(Of clsPlotItemRandomSurface5)
        p1.Add(newpt)
        ll = setUpList(p1, cboSurface1.text, cboSUrfcae2.text, cboStyle.text)
        Dim vpl As New List(Of clsARDViewport)
        vpl.Add(vp)

        redrawIOBJ(vpl, 1, update, False, ll, True)


    End Sub
    ''' <summary>
    ''' Numbers come from lastNo: with lastNo empty, Val gives 0 and the new point becomes 1.
    ''' deleteEntry never lowers lastNo, so numbers are not reused.
    ''' </summary>
    Public Sub addnewpt(x As Double, y As Double)
        Dim p1 As clsPlotItemRandomSurface5
        p1 = createPoint(x, y)
        p1.scale = Me.scaling.returnScale
        p1.plotstyle = ""
        lastNo.text = Val(lastNo.text) + 1
        p1.number = lastNo.text

        listofitems.Add(p1)
        If logIsOn Then logmessage("addnewpt", "Add a point " + x.ToString + " " + y.ToString)
        ' Only the new point is redrawn, with Nothing passed for the cache and the viewport.
        redraw(p1, Nothing, Nothing, True)

    End Sub
    ''' <summary>
    ''' The label key combines object type 1, this object's item ID, the style's internal ID when a
    ''' style is given, the viewport entries and the point number. Drawing, deletion checks and
    ''' PartialKey all build keys here, so changing a field changes how drawn labels and deletion
    ''' records match.
    ''' </summary>
    Public Function createLabelPlanObjectKey(plotstyle As clsPlotDrawAllItems, pointno As Integer, VP As clsARDViewport) As clsDictionaryDraw
        Dim label As New clsDictionaryDraw(DictionaryDraw.planLabels16)
        label._planObjectType4.text = CStr(1)
        label._ObjectPlanListID8.text = itemIDIOBJ
        If plotstyle IsNot Nothing Then label.labelStyleID12 = plotstyle.internalID

        addvpentries(VP, label)
        label._randomLabelItemNumber21.text = pointno
        Return label
    End Function
    ''' <summary>
    ''' Fills the style's named plot variables from one point's values after clearing earlier data.
    ''' Depth, cut and fill all take level1 minus level2.
    ''' </summary>
    Public Sub addValuesForPlotting(plotstyle As clsPlotDrawAllItems, x As Double, y As Double, level1 As Double, level2 As Double, slope As Double,
                                    slopebear As Double, text1 As String, text2 As String, chainage As Double, offset As Double, itemNo As Integer)
        With plotstyle
            .clearData()
            .addToPlotVarDouble("plsX1", x)
            .addToPlotVarDouble("plsY2", y)
            .addToPlotVarDouble("plslevel3", level1)
            .addToPlotVarDouble("plslevel4", level2)
            .addToPlotVarDouble("plsdepth5", level1 - level2)
            .addToPlotVarDouble("pls-cut-6", level1 - level2)
            .addToPlotVarDouble("pls-fill-7", level1 - level2)
            ' Slope is stored as a fraction: 0.05 gives 5 here and 20 for the 1-in value below.
            .addToPlotVarDouble("plsSlope%-8", slope * 100)
            .addToPlotVarInteger("plItem", itemNo)

            ' A zero slope is stored as the text "Flat", which avoids dividing by zero.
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
    ''' <summary>
    ''' Only the coordinates are set. addnewpt fills in scale, style and number afterwards.
    ''' </summary>
    Public Function createPoint(x As Double, y As Double) As clsPlotItemRandomSurface5
        Dim p1 As New clsPlotItemRandomSurface5
        p1.x = x
        p1.y = y
        Return p1
    End Function
    Public Sub redrawOneIOBJ(itemnum As Integer) Implements IObjectPlan.redrawOneIOBJ

    End Sub

    ''' <summary>
    ''' Line order is the fidIOBJ header, the tag-2 settings, the tag-4 scale, then one tag-3 line
    ''' for each point. A blank or whitespace path writes to the default object file instead.
    ''' </summary>
    Public Sub writeIOBJ(specifiedfile As String) Implements IObjectPlan.writeIOBJ
        Dim out0 As New List(Of String)
        out0.Add(CStr(fidIOBJ))
        out0.Add(makestringIOBJ)
        out0.Add(CStr(4) + "/*\" + scaling.makeString)
        For Each p As clsPlotItemRandomSurface5 In listofitems
            out0.Add(CStr(3) + "/*\" + p.makeardstring)
        Next
        Dim out1 As String
        If Trim(specifiedfile) <> "" Then out1 = specifiedfile Else out1 = objectfilename()
        File.WriteAllLines(out1, out0.ToArray)
    End Sub

    ''' <summary>
    ''' Writes one layer oldName per line to ObjectPlans\&lt;itemID&gt;_&lt;guid&gt; in the data
    ''' folder, one file for each viewport GUID.
    ''' </summary>
    Public Sub saveVPLayers(guid As String, layers As List(Of clsMatchedStrings))
        Dim filename As String = pbFixed(zdat.filePaths.datafolder) + "ObjectPlans\"
        filename = filename + itemIDIOBJ.ToString + "_" + guid
        Dim output0 As New List(Of String)

        For Each l1 In layers
            output0.Add(l1.oldName)

        Next

        File.WriteAllLines(filename, output0.ToArray)
    End Sub
    ''' <summary>
    ''' Returns an empty list when no layer file exists yet for this viewport.
    ''' </summary>
    Public Function readVPLayers(guid As String) As List(Of String)
        Dim filename As String = pbFixed(zdat.filePaths.datafolder) + "ObjectPlans\"
        filename = filename + itemIDIOBJ.ToString + "_" + guid
        If PBFileExists(filename) = False Then Return New List(Of String)

        Dim data0 As String() = File.ReadAllLines(filename)
        Dim ppp As New List(Of String)
        ppp.AddRange(data0)
        Return ppp
    End Function


    ''' <summary>
    ''' When the item ID is still 0, a new one is allocated and stored here, so calling this has the
    ''' side effect of fixing the object's ID.
    ''' </summary>
    Public Function objectfilename() As String
        Dim filename As String = pbFixed(zdat.filePaths.datafolder) + "ObjectPlans\"
        If Me.itemIDIOBJ = 0 Then
            Me.itemIDIOBJ = getNextPlotItemID()
        End If
        filename = filename + CStr(Me.itemIDIOBJ) + ".objplan"
        Return filename
    End Function

    ''' <summary>
    ''' Identifier written as the first line of the saved file, which readIOBJ skips.
    ''' </summary>
    Public Function fidIOBJ() As Integer Implements IObjectPlan.fidIOBJ
        Return 1
    End Function

    ''' <summary>
    ''' Returns the first point with that number, or Nothing when there is none.
    ''' </summary>
    Public Function returnEntry(number As Integer) As clsPlotItemRandomSurface5
        For Each ll In listofitems
            If ll.number = number Then Return ll
        Next
        Return Nothing
    End Function
    ''' <summary>
    ''' Removes only the first point with that number and does nothing if none matches.
    ''' </summary>
    Public Sub deleteEntry(number As Integer)
        Dim item As clsPlotItemRandomSurface5 = Nothing
        For Each ll In listofitems
            If ll.number = number Then
                item = ll
                Exit For
            End If
        Next
        If item IsNot Nothing Then
            listofitems.Remove(item)
        End If
    End Sub

    ''' <summary>
    ''' Returns the list index of the closest point, not its point number, and skips points whose
    ''' label key is in the delete collection. With no eligible point the result stays 0.
    ''' </summary>
    Public Function findnearest(x As Double, y As Double) As Integer
        Dim mindist As Double = 1.0E+30
        Dim dist As Double
        Dim ppp As Integer
        For I = 0 To listofitems.Count - 1
            Dim label As clsDictionaryDraw = createLabelPlanObjectKey(Nothing, listofitems(I).number, Nothing)

            Dim key As String = label.makeLookUpKeyNoitemUniqueID

            If zdat.labelsdelete.delete.Contains(key) Then Continue For
            dist = myUtility.distance(x, y, listofitems(I).x, listofitems(I).y)
            If dist < mindist Then
                mindist = dist
                ppp = I
            End If

        Next

        Return ppp

    End Function

    ''' <summary>
    ''' Treats the grid's row order as the order of listofitems, selects the matching point's first
    ''' cell only when it is visible, ignores any error while setting it, and stops at the first
    ''' match.
    ''' </summary>
    Public Sub setInitialRow(flex As DataGridView, pointno As Integer)
        Dim rownum As Integer = -1

        For Each p As clsPlotItemRandomSurface5 In listofitems
            rownum += 1
            If p.number = pointno Then
                If flex.Rows(rownum).Cells(0).Visible Then
                    Try
                        flex.CurrentCell = flex.Rows(rownum).Cells(0)
                    Catch ex As Exception
                    End Try
                End If
                Return
            End If
        Next
    End Sub


    ''' <summary>
    ''' The scaffold gets a key through this method, built with point number 1 and no style.
    ''' </summary>
    Public Function PartialKey(vp As clsARDViewport, dataholder As clsDataHolder) As clsDictionaryDraw Implements IPartialKey.PartialKey
        Return createLabelPlanObjectKey(Nothing, 1, vp)
    End Function

    ''' <summary>
    ''' Marks a duplicated object by adding " Copy" to its description.
    ''' </summary>
    Public Sub addCopyToDescriptionIOBJ() Implements IObjectPlan.addCopyToDescriptionIOBJ
        txtsdescription.text = txtsdescription.text + " Copy"
    End Sub

    ''' <summary>
    ''' The object counts as deleted only when the deleted entry's text is "1".
    ''' </summary>
    Public Function isdeletedIOBJ() As Boolean Implements IObjectPlan.isdeletedIOBJ
        If deleted.text = "1" Then Return True
        Return False
    End Function
End Class

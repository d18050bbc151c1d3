' Drives a modal dialog that edits one road-plot label set: form-level fields live in
' dataClass.formVar and one grid row per road lives in dataClass.gridVar. showForm first
' reconciles the rows with the drawing's roads, then builds the form, fills its combos, writes the
' data in and attaches handlers. Rows store a road GUID in txtSDesignString, and GUIDTonames and
' NamesToGUID swap it to the user name and back around every grid write, sort or chainage lookup,
' so they are called in pairs. Handlers set itemChanged, and exitForm decides from it whether to
' read back, validate and close with OK. ignoreEvents keeps auto-zoom quiet while code moves the
' grid's current cell.
Option Compare Text
Imports Bricscad.Windows
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.Geometry


Public Class clsfrmObjectRoadPlotCSD : Implements IFormDataEntry

    ''' <summary>
    ''' Created anew by each showForm call; addhandlers attaches every handler to this instance.
    ''' </summary>
    Dim form As frmObjectRoadPlotCSD
    Public currentDrawing As clsALLData
    Public dataClass As DATfrmObjectRoadPlotCSD
    ''' <summary>
    ''' Keys are upper-case control names, which is why every lookup wraps the name in UCase.
    ''' </summary>
    Public controldict As Dictionary(Of String, Control)
    ''' <summary>
    ''' The default colours and combo font are captured once the form has been populated, so
    ''' highlightForm can restore them.
    ''' </summary>
    Dim defaultBack As Color
    Dim defaultFore As Color
    Dim comboFont As Font
    ''' <summary>
    ''' Set by any edit handler; exitForm saves only when it is True and otherwise closes with
    ''' Cancel.
    ''' </summary>
    Dim itemChanged As Boolean = False
    ''' <summary>
    ''' While True, cellenter does nothing, so current-cell moves made by code do not trigger
    ''' auto-zoom.
    ''' </summary>
    Dim ignoreEvents As Boolean
    ''' <summary>
    ''' Swallows the first CellEnter, which fires as the grid first takes a current cell, so opening
    ''' the dialog does not zoom.
    ''' </summary>
    Dim firstTime As Boolean = True

    ''' <summary>
    ''' Order matters: controldict must exist before fillcombos indexes it, chainage lists must be
    ''' registered before writetoform builds the per-row combo cells, and handlers come last so
    ''' filling the form does not mark it as changed.
    ''' </summary>
    Sub setUpForm() Implements IFormDataEntry.setUpForm
        form.Text = form.Text & " " & currentDrawing.drawingName
        getcontrollist(controldict, form)
        fillcombos()
        setUpChListCombos()
        writetoform()

        'set default back color
        defaultBack = form.Controls(0).BackColor
        defaultFore = form.Controls(0).ForeColor
        For Each kvp In controldict
            If TypeOf kvp.Value Is ComboBox Then
                ' Takes the font of whichever ComboBox the dictionary yields first; highlightForm
                ' uses it as the plain font.
                comboFont = kvp.Value.Font
                Exit For
            End If
        Next

        addhandlers()
    End Sub

    ''' <summary>
    ''' Every control is reset to its defaults first, so highlights from an earlier call disappear.
    ''' Then each change is marked: combos (combo &lt;&gt; 0) get a flat style and bold font, and
    ''' other controls get a LemonChiffon background. Change names with no matching control are
    ''' skipped.
    ''' </summary>
    Sub highlightForm(changes As List(Of clsDataChecker)) Implements IFormDataEntry.highlightForm
        'highlights controls where a label line needs to be updated
        Dim fName As String
        For Each kvp In controldict
            kvp.Value.BackColor = defaultBack
            kvp.Value.ForeColor = defaultFore
            If TypeOf kvp.Value Is ComboBox Then
                Dim cbo As ComboBox = kvp.Value
                cbo.FlatStyle = FlatStyle.Standard
                cbo.Font = comboFont
            End If
        Next
        For Each change As clsDataChecker In changes
            fName = UCase(change.controlName)
            If controldict.ContainsKey(fName) Then
                If change.combo <> 0 Then
                    Dim cbo As ComboBox = controldict(fName)
                    cbo.FlatStyle = FlatStyle.Flat
                    cbo.Font = New Font(comboFont, FontStyle.Bold)
                Else
                    controldict(fName).BackColor = Color.LemonChiffon
                End If
            End If
        Next
    End Sub

    Sub New()
        ' Starts with an empty data object; setObjPlan can replace it before showForm is called.
        dataClass = New DATfrmObjectRoadPlotCSD
    End Sub

    ''' <summary>
    ''' fixRoadList runs before the form exists so the grid reflects the drawing's current roads.
    ''' ShowDialog blocks until exitForm sets a DialogResult.
    ''' </summary>
    Sub showForm() Implements IFormDataEntry.showForm
        fixRoadList()
        form = New frmObjectRoadPlotCSD
        setUpForm()
        form.ShowDialog()
    End Sub


    Sub fillcombos()
        For Each var As clsDataStorage In dataClass.formVar
            If var.controltype = controltype.combo Then
                ' The dictionary indexer throws if a combo variable names a control the form
                ' lacks.
                Dim cbo As ComboBox = controldict(UCase(var.controlName))
                currentDrawing.comboDict.fillcombo(cbo, var.combo)
            End If
        Next

        ' These fixed entries are matched against the road-type column by roadOn and roadOff, and
        ' "All" matches every row.
        form.cboSelection.Items.Clear()
        With form.cboSelection.Items
            .Add("Road")
            .Add("Kerb")
            .Add("Culdesac")
            .Add("Knuckle")
            .Add("Profile")
            .Add("Grading")
            .Add("Roundabout")
            .Add("All")
        End With

        fillFlexCombos()
    End Sub

    Sub fillFlexCombos()
        'read in and then refresh each combo in the datagridview
        Dim flexLine As New DATfrmObjectRoadPlotCSDFLEX   'dummy class for reading combos
        For Each flexVar As clsDataStorage In flexLine.formVar
            If flexVar.controltype = controltype.flexCombo Then
                Dim cbo As DataGridViewComboBoxColumn = form.DataGridView1.Columns(flexVar.controlName)
                currentDrawing.comboDict.fillcombo(cbo, flexVar.combo)
            End If
        Next
    End Sub

    ''' <summary>
    ''' addChainageListToCombo receives user names here because GUIDTonames runs first; NamesToGUID
    ''' then restores the GUIDs. Rows with an empty design string are skipped.
    ''' </summary>
    Sub setUpChListCombos()
        'add chainage lists for each of the road names/chainage list selectors
        GUIDTonames()
        For k = 0 To dataClass.gridVar.Count - 1
            Dim config As String = dataClass.gridVar.Item(k).txtSDesignString.text
            If config <> "" Then
                currentDrawing.addChainageListToCombo(config, True)
            End If
        Next
        NamesToGUID()
    End Sub

    Sub readfromform()
        genericreadfromformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)
        readfromflex()
    End Sub

    ''' <summary>
    ''' Rebuilds gridVar from nothing: one fresh row object per grid row, filled by
    ''' genericReadFromFlexDICT. removeNum gives how many rows to drop from the end; for example, 5
    ''' grid rows and a result of 1 leave the first 4. The values read are display names, so
    ''' NamesToGUID converts them back.
    ''' </summary>
    Sub readfromflex()
        'code to read in from datagridview
        With dataClass
            'empty flexele rows
            Dim fLines As New List(Of IFlexWriter)
            .gridVar.Clear()
            For k = 0 To form.DataGridView1.Rows.Count - 1
                Dim flexELE As New DATfrmObjectRoadPlotCSDFLEX
                .gridVar.Add(flexELE)
                fLines.Add(flexELE)
            Next
            Dim keyCol As Integer = -9999
            Dim readIndex As Integer = 1
            genericReadFromFlexDICT(form.DataGridView1, currentDrawing.comboDict, fLines, keyCol, readIndex)
            Dim nums As Integer = removeNum(.gridVar.Count, keyCol)
            'remove counted lines
            .gridVar.RemoveRange(.gridVar.Count - nums, nums)
            NamesToGUID()
        End With
    End Sub

    Private Sub readFromFormImpl() Implements IFormDataEntry.readFromForm
        readfromform()
    End Sub

    ''' <summary>
    ''' A value assigned here must be a DATfrmObjectRoadPlotCSD at run time, or the implicit
    ''' conversion to dataClass throws.
    ''' </summary>
    Property setObjPlan As ITreeViewData Implements IFormDataEntry.setObjPlan
        Set(value As ITreeViewData)
            dataClass = value
        End Set
        Get
            Return dataClass
        End Get
    End Property

    Sub showFormSET() Implements IFormDataEntry.showFormSET
        showForm()
    End Sub

    ''' <summary>
    ''' True only when the dialog closed with OK, which exitForm sets only after its name checks
    ''' pass.
    ''' </summary>
    Function formResult() As Boolean Implements IFormDataEntry.formResult
        If form.DialogResult = Windows.Forms.DialogResult.OK Then
            formResult = True
        Else
            formResult = False
        End If
    End Function

    WriteOnly Property currentDWGSET() As clsALLData Implements IFormDataEntry.currentDWGSET
        Set(value As clsALLData)
            currentDrawing = value
        End Set
    End Property

    ''' <summary>
    ''' The setter discards the value; this form takes its roads from currentDrawing.
    ''' </summary>
    WriteOnly Property currentRoadSet() As clsDummyRoad Implements IFormDataEntry.currentRoadSet
        Set(value As clsDummyRoad)
        End Set
    End Property

    WriteOnly Property dataClassSET() As IPlotBandLocation Implements IFormDataEntry.dataClassSET
        Set(value As IPlotBandLocation)
        End Set
    End Property

    ''' <summary>
    ''' The first pass walks the drawing's roads, skipping alignment-only ones, and adds a row
    ''' holding each new road's GUID and type or refreshes the type of an existing row. The second
    ''' pass keeps only rows whose GUID still finds a road. Example: roads A and B (B
    ''' alignment-only) with rows for A and C leave only A, with its type refreshed.
    ''' </summary>
    Sub fixRoadList()
        'empty any unused code groups
        For Each kvp In currentDrawing.roads
            If kvp.Value.isOnlyAlignment Then Continue For
            Dim labelSetEntry As DATfrmObjectRoadPlotCSDFLEX = dataClass.findENtry(kvp.Value.name.guid)
            If labelSetEntry Is Nothing Then
                'code group not already present, so add
                labelSetEntry = New DATfrmObjectRoadPlotCSDFLEX
                labelSetEntry.txtSDesignString.text = kvp.Value.name.guid
                labelSetEntry.txtsType.text = kvp.Value.roadType
                dataClass.gridVar.Add(labelSetEntry)
            Else
                'already present - update type
                labelSetEntry.txtsType.text = kvp.Value.roadType
            End If
        Next
        Dim newgrid As New List(Of DATfrmObjectRoadPlotCSDFLEX)
        For Each roadPlotCodeGroup As DATfrmObjectRoadPlotCSDFLEX In dataClass.gridVar
            Dim road As clsDummyRoad = currentDrawing.findRoadByGUID(roadPlotCodeGroup.txtSDesignString.text)
            If road Is Nothing Then Continue For
            newgrid.Add(roadPlotCodeGroup)
        Next
        dataClass.gridVar = newgrid
    End Sub

    ''' <summary>
    ''' Runs with ignoreEvents set. Nothing entries are skipped, and GUIDs become names while the
    ''' combos and grid are built, because both display and look up by user name.
    ''' </summary>
    Sub writetoform()
        ignoreEvents = True
        'code to write data to form
        genericWriteToformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)
        Dim fLines As New List(Of IFlexWriter)
        With dataClass
            For Each flx As DATfrmObjectRoadPlotCSDFLEX In .gridVar
                If flx Is Nothing Then Continue For
                fLines.Add(flx)
            Next
            GUIDTonames()
            setUpFormCombos()    'make adjustments to form
            genericWriteToFlexDICT(form.DataGridView1, currentDrawing.comboDict, fLines, True)
            NamesToGUID()
        End With
        ignoreEvents = False
    End Sub

    ''' <summary>
    ''' If Rows.Clear throws, clearFlex clears the grid instead. Then each row gets a grid row if
    ''' needed, and cell 5 is replaced with a combo listing that road's chainage lists, found under
    ''' the chainageList11 prefix plus the road name. This happens before genericWriteToFlexDICT so
    ''' the stored list name is among the items. It also resets ignoreEvents to False.
    ''' </summary>
    Sub setUpFormCombos()
        'set up variable combos:
        Try
            form.DataGridView1.Rows.Clear()
        Catch ex As Exception
            clearFlex(form.DataGridView1, False)
        End Try
        Dim i% = -1
        With dataClass
            For Each code As DATfrmObjectRoadPlotCSDFLEX In .gridVar
                i += 1
                addrowtoflexIfNeeded(i, form.DataGridView1)
                Dim names As List(Of String) = currentDrawing.comboDict.findcombo(comboSpecial.chainageList11 & code.txtSDesignString.text) _
                                                     .returnDisplayList(True)
                Dim cboChainLists As New DataGridViewComboBoxCell
                cboChainLists.Items.AddRange(names.ToArray)
                ignoreEvents = True
                form.DataGridView1.Rows(i).Cells(5) = cboChainLists
            Next
        End With
        ignoreEvents = False
    End Sub

    ''' <summary>
    ''' Replaces each row's GUID with the road's user name; the lookup assumes every GUID still
    ''' resolves, which fixRoadList ensures on entry.
    ''' </summary>
    Sub GUIDTonames()
        With dataClass
            For Each li As DATfrmObjectRoadPlotCSDFLEX In .gridVar
                Dim road As clsDummyRoad = currentDrawing.findRoadByGUID(li.txtSDesignString.text)
                li.txtSDesignString.text = road.name.userName
            Next
        End With
    End Sub

    ''' <summary>
    ''' Reverse of GUIDTonames: the lookup is by user name, so names must be unique per road for the
    ''' round trip to restore the same GUID.
    ''' </summary>
    Sub NamesToGUID()
        With dataClass
            For Each li As DATfrmObjectRoadPlotCSDFLEX In .gridVar
                Dim road As clsDummyRoad = currentDrawing.findRoadByName(li.txtSDesignString.text)
                li.txtSDesignString.text = road.name.guid
            Next
        End With
    End Sub

    ''' <summary>
    ''' Header clicks (row -1) and rows without a road name in column 1 are ignored. Column 4 opens
    ''' the code-group editor, column 6 the chainage-list editor and column 8 the label-style
    ''' editor.
    ''' </summary>
    Sub DataGridView1_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)
        Dim r As Integer = e.RowIndex
        If r < 0 Then Exit Sub
        If Trim(form.DataGridView1.Rows(r).Cells(1).Value) = "" Then Exit Sub
        Select Case e.ColumnIndex
            Case 4    'edit code group
                'first relist code groups in case it is a duplicate
                Dim code As New clsCodeGroup1(True)
                Dim codeGroup As New clsCodeGroup1(True)
                Dim form As New frmCodeGroups
                form.currentDrawing = currentDrawing
                form.codeGroup = codeGroup
                Application.ShowModalDialog(form)
                'now reread road list
                ignoreEvents = True
                'clean datagridview selection here required
                Try
                    ' With ignoreEvents set, moving to row 0 causes no zoom; an empty grid makes
                    ' this throw, which is swallowed.
                    Me.form.DataGridView1.CurrentCell = Me.form.DataGridView1.Rows(0).Cells(1)
                Catch ex As Exception
                End Try
                ignoreEvents = False
                Dim cgName As String = Me.form.cboCodeGroup.Text
                currentDrawing.addRoadPlotCodeGroups()
                Dim co As clsComboOptions = currentDrawing.comboDict.combos(comboSpecial.roadPlotCodeGroup53)
                ' The code-group combo is refilled but keeps its previous text, and grid column 3
                ' gets the same refreshed list.
                co.fillcombo(Me.form.cboCodeGroup, True)
                Me.form.cboCodeGroup.Text = cgName
                colComboList(Me.form.DataGridView1.Columns(3), co.returnDisplayList(True))
                somethingChanged()
            Case 6  'list of chainages to plot
                'fill the chainage list into the form - this allows one to build or change the datagridview combo
                'dialog from the form without building data direct into an unknown combo
                readfromform()
                Dim config As String = form.DataGridView1.Rows(r).Cells(1).Value   'road name
                Dim chList As String = form.DataGridView1.Rows(r).Cells(5).Value   'chainage list
                ' The request passes the road name and the chosen list joined by "|", both taken
                ' from the grid as displayed.
                roadBridge.getOldPipeData("CHAINAGELIST", config & "|" & chList)
                currentDrawing.addChainageListToCombo(config, True)
                writetoform()
                somethingChanged()
            Case 8     'line style list of chainages to plot
                readfromform()
                ' Column 7 holds the row's label style; after editing, the style combos are
                ' refilled and the grid is rebuilt so the changes show.
                Dim styleName As String = form.DataGridView1.Rows(r).Cells(7).Value
                editLabelStyle(comboSpecial.labelStyleRoads28, styleName)
                currentDrawing.addLabelStylesToComboDict(comboSpecial.labelStyleRoads28)
                fillcombos()
                writetoform()
                somethingChanged()
        End Select
    End Sub

    ''' <summary>
    ''' An unchanged form closes with Cancel. A changed one is read back, and a blank or duplicate
    ''' description shows a message and leaves DialogResult unset, so the modal form stays open.
    ''' Setting OK closes it.
    ''' </summary>
    Sub exitForm()
        If itemChanged Then
            readfromform()
            'check for duplicates etc here
            If Trim(dataClass.description) = "" Then
                okMessage(GETTEXT(-9999, "Error. Label set name is blank"))
                Exit Sub
            ElseIf currentDrawing.objectPlanDescriptionIsDuplicate(dataClass) Then
                okMessage(GETTEXT(-9999, "Error. Label set name is duplicate"))
                Exit Sub
            End If
            form.DialogResult = System.Windows.Forms.DialogResult.OK
        Else
            form.DialogResult = DialogResult.Cancel
        End If
    End Sub

    ''' <summary>
    ''' Ticks column 0 for rows whose type in column 2 matches the selection, ignoring case and
    ''' surrounding spaces; for example, "kerb" matches "Kerb ". "All" ticks every row.
    ''' </summary>
    Sub roadOn()
        For r As Integer = 0 To form.DataGridView1.Rows.Count - 1
            Dim s As String = form.DataGridView1.Rows(r).Cells(2).Value
            If Trim(UCase(s)) = Trim(UCase(form.cboSelection.Text)) Or Trim(UCase(form.cboSelection.Text)) = "ALL" Then
                form.DataGridView1.Rows(r).Cells(0).Value = True
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same matching as roadOn, but clears the tick.
    ''' </summary>
    Sub roadOff()
        For r As Integer = 0 To form.DataGridView1.Rows.Count - 1
            Dim s As String = form.DataGridView1.Rows(r).Cells(2).Value
            If Trim(UCase(s)) = Trim(UCase(form.cboSelection.Text)) Or Trim(UCase(form.cboSelection.Text)) = "ALL" Then
                form.DataGridView1.Rows(r).Cells(0).Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Combo text changes, grid cell edits and description edits all mark the form changed; cmdExit
    ''' is routed straight to exitForm.
    ''' </summary>
    Sub addhandlers()
        AddHandler form.cmdOK.Click, AddressOf cmdOK_Click
        AddHandler form.cmdExit.Click, AddressOf exitForm
        AddHandler form.cmdApply.Click, AddressOf cmdApply_Click
        AddHandler form.cmdZoomPan.Click, AddressOf zoomPan
        AddHandler form.cmdPlotPoints.Click, AddressOf PlotPoints
        AddHandler form.cmdresetedits.Click, AddressOf cmdresetedits
        AddHandler form.cmdEditCboStyle.Click, AddressOf cmdEditcboStyle
        AddHandler form.cmdSelectPt.Click, AddressOf cmdSelectPt
        AddHandler form.cmdZoomPt.Click, AddressOf zoomToCurrentPoint

        'set combos to refresh on change
        For Each kvp In controldict
            If TypeOf kvp.Value Is ComboBox Then
                AddHandler kvp.Value.TextChanged, AddressOf somethingChanged
            End If
        Next
        AddHandler form.DataGridView1.CellBeginEdit, AddressOf somethingChanged
        AddHandler form.txtsDescription.TextChanged, AddressOf somethingChanged

        AddHandler form.DataGridView1.CellEnter, AddressOf cellenter
        AddHandler form.DataGridView1.CellMouseClick, AddressOf DataGridView1_CellMouseClick
        AddHandler form.cmdSortData.Click, AddressOf cmdSortData_Click
        AddHandler form.cmdcodegroupedit.Click, AddressOf codegroupedit
        AddHandler form.cmdRoadON.Click, AddressOf roadOn
        AddHandler form.cmdRoadOFF.Click, AddressOf roadOff
    End Sub

    ''' <summary>
    ''' Same steps as the column-4 case of the grid click: edit code groups, reset the current cell
    ''' quietly, then reload the code-group combo and column 3.
    ''' </summary>
    Sub codegroupedit()
        'first relist code groups in case it is a duplicate
        Dim code As New clsCodeGroup1(True)
        Dim codeGroup As New clsCodeGroup1(True)
        Dim form As New frmCodeGroups
        form.currentDrawing = currentDrawing
        form.codeGroup = codeGroup
        Application.ShowModalDialog(form)
        'now reread road list
        ignoreEvents = True
        'clean datagridview selection here required
        Try
            Me.form.DataGridView1.CurrentCell = Me.form.DataGridView1.Rows(0).Cells(1)
        Catch ex As Exception

        End Try
        ignoreEvents = False
        Dim cgName As String = Me.form.cboCodeGroup.Text
        currentDrawing.addRoadPlotCodeGroups()
        Dim co As clsComboOptions = currentDrawing.comboDict.combos(comboSpecial.roadPlotCodeGroup53)
        co.fillcombo(Me.form.cboCodeGroup, True)
        Me.form.cboCodeGroup.Text = cgName
        colComboList(Me.form.DataGridView1.Columns(3), co.returnDisplayList(True))
        somethingChanged()
    End Sub

    ''' <summary>
    ''' Auto-zoom follows the selected row only when chkAutoZoom is ticked and the move was not made
    ''' by code.
    ''' </summary>
    Private Sub cellenter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)
        If firstTime Then
            firstTime = False
            Exit Sub
        End If
        If ignoreEvents Then Exit Sub
        If form.DataGridView1.CurrentCell Is Nothing Then Exit Sub
        If form.chkAutoZoom.Checked Then zoomToCurrentPoint()
    End Sub

    Sub somethingChanged()
        itemChanged = True
    End Sub

    Sub cmdOK_Click()
        ' OK saves even an unchanged form, through exitForm's name checks.
        itemChanged = True
        exitForm()
    End Sub

    ''' <summary>
    ''' Stores the current control values in dataClass before dataChecker.refresh runs.
    ''' </summary>
    Sub cmdApply_Click()
        readfromform()
        Dim changes As List(Of clsDataChecker) = Nothing
        dataChecker.refresh()
        If changes IsNot Nothing Then
            highlightForm(changes)
        End If
    End Sub

    ''' <summary>
    ''' Hands control to the editor with a point prompt so the user can zoom and pan; pressing ESC
    ''' makes the prompt fail, which is caught and ends the interaction.
    ''' </summary>
    Sub zoomPan()
        Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor

        Using ed.StartUserInteraction(clsACW.interactForm(form))
            Try
                getMess1 = GETTEXT(3655, "Use wheel zoom/pan.  Press ESC to finish")
                Dim smp As Point3d = clsACW.GetPoint(getMess1)
            Catch ex As Exception

            End Try
        End Using
    End Sub

    ''' <summary>
    ''' Reads only the form-level fields, not the grid, then asks dataClass to draw into model space
    ''' with updateFromForm set.
    ''' </summary>
    Sub PlotPoints()
        somethingChanged()
        genericreadfromformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)

        Dim collection As New clsObjectPlanDataCollection
        With collection
            .drawToModelSpace = True
            .updateFromForm = True
        End With
        dataClass.draw(collection)

        MsgBox("Draw called")
    End Sub

    Sub cmdMoveCurrentPt()


    End Sub

    Sub cmdAddLabels()

    End Sub

    Sub cmdHardDelete()

    End Sub

    Sub cmdresetedits()
        somethingChanged()
        MsgBox("reset edits")

    End Sub
    Sub cmdDeleteSoftDeleted()

    End Sub

    Sub cmdEditcboStyle()
        readfromform()
        editLabelStyle(comboSpecial.labelStyleRoads28, form.cboStyle.Text)
        currentDrawing.addLabelStylesToComboDict(comboSpecial.labelStyleRoads28)
        fillcombos()
        writetoform()

    End Sub


    ''' <summary>
    ''' After a point is picked (a cancelled pick exits), each row with a road name has its
    ''' alignment's station and offset computed, and the row with the smallest absolute offset
    ''' becomes current. For example, offsets of -3.2 and 1.5 select the 1.5 row. Rows whose
    ''' calculation throws are skipped.
    ''' </summary>
    Sub cmdSelectPt()
        Dim ed As Editor = Application.DocumentManager.MdiActiveDocument.Editor
        Dim x As Double, y As Double
        Using ed.StartUserInteraction(clsACW.interactForm(form))
            Try
                getMess1 = "Select point to edit"
                Dim insertPoint As Point3d = clsACW.GetPoint(getMess1)
                x = insertPoint.X
                y = insertPoint.Y
            Catch ex As Exception
                Exit Sub
            End Try
        End Using
        'find closest row by offset
        Dim row% = -1
        ' Starts huge so the first row that computes an offset always wins.
        Dim baseDist As Double = 1.0E+30
        Dim distAlong As Double = 0
        Dim distOffset As Double = 0, z As Double = 0
        For r As Integer = 0 To form.DataGridView1.Rows.Count - 1
            If Trim(form.DataGridView1.Rows(r).Cells(1).Value) = "" Then
            Else
                Dim alId% = myalign.findAlignment(form.DataGridView1.Rows(r).Cells(1).Value)
                Try
                    'this routine gives problems with every road with a super!!!!!!!!!!!!!!!!!!!!!!!!!!!!
                    myalign.stationOffset(alId, x, y, distAlong, distOffset, z)
                    distOffset = Math.Abs(distOffset)
                    If distOffset < baseDist Then
                        baseDist = distOffset
                        row = r
                    End If
                Catch ex As Exception

                End Try
            End If
        Next

        Dim rw As Integer = row
        ignoreEvents = True
        ' No row is selected when no alignment gave an offset; ignoreEvents stops the move from
        ' zooming.
        If rw >= 0 Then form.DataGridView1.CurrentCell = form.DataGridView1.Rows(rw).Cells(0)
        ignoreEvents = False
    End Sub

    Sub zoomToCurrentPoint()
        If form.DataGridView1.CurrentCell Is Nothing Then Exit Sub
        Dim row As Integer = form.DataGridView1.CurrentCell.RowIndex
        Select Case row
            Case Is < 0

            Case Else
                ' Val yields 0 for non-numeric text, which is kept; a negative size becomes 0.1,
                ' so "-5" zooms with 0.1.
                Dim size As Double = Val(form.txtDWindowSize.Text)
                If size < 0 Then size = 0.1
                ' The range is looked up by the road name in column 1; when none is found, the
                ' view is left as it is.
                Dim range As clsMaxMinXY = dataClass.findZoomRange(form.DataGridView1.Rows(row).Cells(1).Value, size)
                If range IsNot Nothing Then
                    With range
                        clsACW.ZoomWindow(.xMin, .yMin, .xMax, .yMax)
                    End With
                End If

        End Select
    End Sub

    ''' <summary>
    ''' Only columns 0 to 5 map to a comparer in sortcol; any other current column shows an error
    ''' instead.
    ''' </summary>
    Private Sub cmdSortData_Click(sender As Object, e As EventArgs)
        If form.DataGridView1.CurrentCell Is Nothing Then Exit Sub
        Dim i = form.DataGridView1.CurrentCell.ColumnIndex
        If (i < 0 Or i > 5) Then
            MsgBox("Error. Please select a sortable column", MsgBoxStyle.OkOnly, "Civil Site Design")
            Exit Sub
        End If
        sortcol(i)
    End Sub

    ''' <summary>
    ''' Current edits are read first so the sort applies to them. Column 1 compares user names,
    ''' hence the name/GUID swap around it. Afterwards the grid is rebuilt and the sorted column's
    ''' cell in row 0 becomes current, all under ignoreEvents.
    ''' </summary>
    Sub sortcol(columnindex As Integer)
        readfromform()
        Select Case columnindex
            Case 0  'on-off
                dataClass.gridVar.Sort(New clsRNDSortByChkOnCSD)
            Case 1
                GUIDTonames()
                dataClass.gridVar.Sort(New clsRNDSortByRoadNameCSD)
                NamesToGUID()
            Case 2
                dataClass.gridVar.Sort(New clsRNDSortByRoadTypeCSD)
            Case 3
                dataClass.gridVar.Sort(New clsRNDSortByCodeGroupCSD)
            Case 4
                dataClass.gridVar.Sort(New clsRNDSortByChainageManagerCSD)
            Case 5
                dataClass.gridVar.Sort(New clsRNDSortByPlotStyleCSD)
        End Select

        ignoreEvents = True
        'clean datagridview selection here required
        Try
            Me.form.DataGridView1.CurrentCell = Me.form.DataGridView1.Rows(0).Cells(1)
        Catch ex As Exception

        End Try
        ignoreEvents = False
        ignoreEvents = True
        setUpChListCombos()
        writetoform()
        ignoreEvents = True
        'clean datagridview selection here required
        Try
            Me.form.DataGridView1.CurrentCell = Me.form.DataGridView1.Rows(0).Cells(columnindex)
        Catch ex As Exception

        End Try
        ignoreEvents = False
    End Sub


End Class

''' <summary>
''' Nothing entries sort after all others, and text is compared ignoring case. It compares
''' txtSDesignString, which holds road names only when the caller has run GUIDTonames, as sortcol
''' does.
''' </summary>
Public Class clsRNDSortByRoadNameCSD : Implements IComparer(Of DATfrmObjectRoadPlotCSDFLEX)
    Function Compare(ByVal o1 As DATfrmObjectRoadPlotCSDFLEX, ByVal o2 As DATfrmObjectRoadPlotCSDFLEX) As Integer _
        Implements System.Collections.Generic.IComparer(Of DATfrmObjectRoadPlotCSDFLEX).Compare
        If o1 Is Nothing And o2 Is Nothing Then Return 0
        If o1 Is Nothing Then Return 1
        If o2 Is Nothing Then Return -1
        Return StrComp(o1.txtSDesignString.text, o2.txtSDesignString.text, CompareMethod.Text)
    End Function
End Class

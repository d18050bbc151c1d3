' Drives a dialog for editing one set of plan labels: header values live in dataClass.formVar,
' point rows live in dataClass.gridVar, and controldict plus currentDrawing.comboDict map each
' value to a form control or grid column. showForm builds the form and runs setUpForm, which loads
' the combos, copies the data into the controls, records the default styling and then wires the
' handlers. Every command first pulls the form back into dataClass with readfromform. Drawing
' commands then give the editor control for point picking, change dataClass, and call
' dataClass.draw with a clsObjectPlanDataCollection that says what to draw. itemChanged lets
' exitForm choose between a validated OK and a Cancel, and ignoreEvents mutes auto-zoom while the
' grid is rewritten. currentDWGSET must be set before showForm.
Option Compare Text
Imports Teigha.Geometry
Imports csdControls
Imports Bricscad.EditorInput
Imports ACADApp = Bricscad.ApplicationServices.Application

Public Class clsfrmRandomLabelsOBJECT
    Implements IFormDataEntry
    ''' <summary>
    ''' Created fresh on each showForm call, so handlers and styling are set up again for each
    ''' dialog.
    ''' </summary>
    Public form As frmRandomLabelsOBJECTCSD
    ''' <summary>
    ''' Must be set through currentDWGSET before showForm, because setUpForm reads its drawingName
    ''' and comboDict at once.
    ''' </summary>
    Public currentDrawing As clsALLData
    ''' <summary>
    ''' Can be replaced through setObjPlan; formVar describes the single controls, and gridVar holds
    ''' one entry per grid row.
    ''' </summary>
    Public dataClass As New DATfrmRandomLabelsOBJECTCSD
    ''' <summary>
    ''' Filled by getcontrollist; lookups here always uppercase the control name first, so keys are
    ''' expected in upper case.
    ''' </summary>
    Public controldict As Dictionary(Of String, Control)
    ''' <summary>
    ''' Taken from the form's first control after the data is written; highlightForm uses this
    ''' colour and defaultFore to reset every control.
    ''' </summary>
    Dim defaultBack As System.Drawing.Color
    Dim defaultFore As System.Drawing.Color
    ''' <summary>
    ''' Font of the first ComboBox found in controldict; stays Nothing when the form has no combo.
    ''' </summary>
    Dim comboFont As Font
    ''' <summary>
    ''' Set by any edit handler and never cleared, so one edit makes exitForm validate and close
    ''' with OK.
    ''' </summary>
    Dim itemChanged As Boolean = False
    ''' <summary>
    ''' True while the grid is being rewritten or its current cell is moved by code, so cellenter
    ''' does not zoom on those changes.
    ''' </summary>
    Dim ignoreEvents As Boolean

    ''' <summary>
    ''' ShowDialog blocks until the dialog closes; formResult then reports how it closed.
    ''' </summary>
    Public Sub showForm() Implements IFormDataEntry.showForm
        form = New frmRandomLabelsOBJECTCSD
        setUpForm()
        form.ShowDialog()

    End Sub
    ''' <summary>
    ''' Order matters: controldict must be built before fillcombos and writetoform use it. Handlers
    ''' are added last, so the first fill of the controls does not set itemChanged through
    ''' TextChanged.
    ''' </summary>
    Public Sub setUpForm() Implements IFormDataEntry.setUpForm
        form.Text = form.Text & " " & currentDrawing.drawingName
        modUtilStandard.getcontrollist(controldict, form)
        fillcombos()
        writetoform()
        defaultBack = form.Controls(0).BackColor
        defaultFore = form.Controls(0).ForeColor
        Dim MyEnumerator As System.Collections.Generic.Dictionary(Of String, Control).Enumerator = controldict.GetEnumerator()
        While MyEnumerator.MoveNext()
            Dim thiscontrolkeyval As KeyValuePair(Of String, Control) = MyEnumerator.Current
            If TypeOf thiscontrolkeyval.Value Is ComboBox Then
                comboFont = thiscontrolkeyval.Value.Font
                Exit While
            End If
        End While
        addhandlers()
    End Sub
    ''' <summary>
    ''' A formVar entry of type combo whose control is not in controldict throws
    ''' KeyNotFoundException here.
    ''' </summary>
    Public Sub fillcombos()
        Dim fillthiscombo As System.Windows.Forms.ComboBox
        For Each thisvariable In dataClass.formVar
            If thisvariable.controltype = controltype.combo Then
                fillthiscombo = controldict(UCase(thisvariable.controlName))
                currentDrawing.comboDict.fillcombo(fillthiscombo, thisvariable.combo)
            End If
        Next
        fillFlexCombos()

    End Sub
    ''' <summary>
    ''' The new flex entry is used only for its formVar column definitions; each flexCombo column is
    ''' found in dataGridview1 by controlName.
    ''' </summary>
    Public Sub fillFlexCombos()
        Dim tempObj As New DATfrmRandomLabelsOBJECTCSDFLEX
        For Each thisclsDataStorage In tempObj.formVar
            If thisclsDataStorage.controltype = controltype.flexCombo Then
                Dim fillthiscombo As DataGridViewComboBoxColumn = form.dataGridview1.Columns(thisclsDataStorage.controlName)
                currentDrawing.comboDict.fillcombo(fillthiscombo, thisclsDataStorage.combo)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Header values are read before the grid rows; commands call this first so dataClass matches
    ''' what is on screen.
    ''' </summary>
    Public Sub readfromform()
        modUtilStandard.genericreadfromformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)
        readfromflex()
    End Sub
    ''' <summary>
    ''' Every control is first reset to the default colours, and each combo to Standard style with
    ''' the original font. Each change whose control exists is then marked: a nonzero combo flag
    ''' gives a flat, bold combo, and anything else gets a LemonChiffon background. Changes naming
    ''' unknown controls are skipped.
    ''' </summary>
    Public Sub highlightForm(changes As List(Of clsDataChecker)) Implements IFormDataEntry.highlightForm
        Dim ckey As String
        Dim MyEnumerator As System.Collections.Generic.Dictionary(Of String, Control).Enumerator = controldict.GetEnumerator()
        Dim thiscontrolkeyval As KeyValuePair(Of String, Control)
        Dim thiscombo As System.Windows.Forms.ComboBox
        While MyEnumerator.MoveNext()
            thiscontrolkeyval = MyEnumerator.Current
            thiscontrolkeyval.Value.BackColor = defaultBack
            thiscontrolkeyval.Value.ForeColor = defaultFore
            If TypeOf thiscontrolkeyval.Value Is ComboBox Then
                thiscombo = thiscontrolkeyval.Value
                thiscombo.FlatStyle = FlatStyle.Standard
                thiscombo.Font = comboFont
            End If
        End While
        For Each thischange In changes
            ckey = UCase(thischange.controlName)
            If controldict.ContainsKey(ckey) Then
                ' A nonzero combo flag is taken to mean the control is a ComboBox, because the
                ' next line casts it to one.
                If thischange.combo <> 0 Then
                    thiscombo = controldict(ckey)
                    thiscombo.FlatStyle = FlatStyle.Flat
                    thiscombo.Font = New Font(comboFont, FontStyle.Bold)
                Else
                    controldict(ckey).BackColor = Color.LemonChiffon
                End If
            End If
        Next
    End Sub

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Changing this object switches which label set the form reads and writes, so it has to be
    ''' done before showForm.
    ''' </summary>
    Public Property setObjPlan As ITreeViewData Implements IFormDataEntry.setObjPlan
        Get
            Return dataClass
        End Get
        Set(value As ITreeViewData)
            dataClass = value
        End Set
    End Property
    Sub IFormDataEntry_readFromForm() Implements IFormDataEntry.readFromForm
        readfromform()
    End Sub
    Public WriteOnly Property currentRoadSet As clsDummyRoad Implements IFormDataEntry.currentRoadSet
        Set(value As clsDummyRoad)
        End Set
    End Property

    Public WriteOnly Property dataClassSET As IPlotBandLocation Implements IFormDataEntry.dataClassSET
        Set(value As IPlotBandLocation)
        End Set
    End Property

    Public Sub showFormSET() Implements IFormDataEntry.showFormSET
        showForm()
    End Sub

    ''' <summary>
    ''' True only when exitForm has passed its checks and set DialogResult to OK; any other close
    ''' returns False.
    ''' </summary>
    Function formResult() As Boolean Implements IFormDataEntry.formResult
        If form.DialogResult = DialogResult.OK Then
            formResult = True
        Else
            formResult = False
        End If

    End Function

    Public WriteOnly Property currentDWGSET As clsALLData Implements IFormDataEntry.currentDWGSET
        Set(value As clsALLData)
            currentDrawing = value
        End Set
    End Property

    ''' <summary>
    ''' Typing in any combo, starting a grid cell edit, or changing the description sets
    ''' itemChanged. Entering a grid cell can auto-zoom.
    ''' </summary>
    Public Sub addhandlers()
        AddHandler form.cmdOK.Click, AddressOf Me.cmdOK_Click
        AddHandler form.cmdExit.Click, AddressOf Me.exitForm
        AddHandler form.cmdApply.Click, AddressOf Me.cmdApply_Click
        AddHandler form.cmdZoomPan.Click, AddressOf Me.zoomPan
        AddHandler form.cmdPlotPoints.Click, AddressOf Me.PlotPoints
        AddHandler form.cmdMoveCurrentPt.Click, AddressOf Me.cmdMoveCurrentPt
        AddHandler form.cmdAddLabels.Click, AddressOf Me.cmdAddLabels
        AddHandler form.cmdHardDelete.Click, AddressOf Me.cmdHardDelete
        AddHandler form.cmdresetedits.Click, AddressOf Me.cmdresetedits
        AddHandler form.cmdDeleteSoftDeleted.Click, AddressOf Me.cmdDeleteSoftDeleted
        AddHandler form.cmdEditcboStyle.Click, AddressOf Me.cmdEditcboStyle
        AddHandler form.cmdSelectPt.Click, AddressOf Me.cmdSelectPt
        AddHandler form.cmdZoomPt.Click, AddressOf Me.zoomToCurrentPoint

        Dim MyEnumerator As System.Collections.Generic.Dictionary(Of String, Control).Enumerator = controldict.GetEnumerator()
        While MyEnumerator.MoveNext()
            Dim thiscontrolkeyval As KeyValuePair(Of String, Control) = MyEnumerator.Current
            If TypeOf thiscontrolkeyval.Value Is ComboBox Then
                AddHandler thiscontrolkeyval.Value.TextChanged, AddressOf somethingChanged
            End If
        End While

        AddHandler form.dataGridview1.CellBeginEdit, AddressOf somethingChanged
        AddHandler form.txtsdescription.TextChanged, AddressOf somethingChanged
        AddHandler form.dataGridview1.CellEnter, AddressOf cellenter
    End Sub
    ''' <summary>
    ''' Skipped while ignoreEvents is set; otherwise zooms to the row's point when the auto-zoom box
    ''' is ticked.
    ''' </summary>
    Public Sub cellenter(sender As Object, e As DataGridViewCellEventArgs)
        If ignoreEvents Then Exit Sub
        If form.chkAutoZoom.Checked = True Then zoomToCurrentPoint()
    End Sub
    Public Sub somethingChanged()
        itemChanged = True
    End Sub
    Public Sub cmdOK_Click()

    End Sub
    ''' <summary>
    ''' With no edits the dialog closes as Cancel. With edits the form is read again and the
    ''' description must be non-blank and not a duplicate in the drawing. If a check fails only a
    ''' message is shown and DialogResult is left alone, so the dialog stays open.
    ''' </summary>
    Public Sub exitForm()
        Dim ans As String
        If itemChanged = True Then
            readfromform()
            If Trim(dataClass.description) = "" Then
                ans = GETTEXT(-9999, "Error. Label set name is blank")
                okMessage(ans)
            ElseIf currentDrawing.objectPlanDescriptionIsDuplicate(dataClass) Then
                ans = GETTEXT(-9999, "Error. Label set name is duplicate")
                okMessage(ans)
            Else
                form.DialogResult = System.Windows.Forms.DialogResult.OK
            End If

        Else
            form.DialogResult = System.Windows.Forms.DialogResult.Cancel
        End If

    End Sub

    Public Sub cmdApply_Click()

    End Sub
    ''' <summary>
    ''' Hides the form while the editor waits for a point; pressing ESC ends the prompt through the
    ''' swallowed exception.
    ''' </summary>
    Public Sub zoomPan()
        Dim ed As Editor = ACADApp.DocumentManager.MdiActiveDocument.Editor
        Using ucsChg As EditorUserInteraction = ed.StartUserInteraction(clsACW.interactForm(form))
            Try
                getMess1 = GETTEXT(3655, "Use wheel zoom/pan.  Press ESC to finish")
                clsACW.GetPoint(getMess1)
            Catch ex As Exception
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' The style, surface and description checks run in that order and stop at the first failure;
    ''' the style must also exist in zdat.localPlotItems. The whole set is then redrawn to model
    ''' space, since singleItemDraw is not set.
    ''' </summary>
    Public Sub PlotPoints()
        'SELECT STYLE
        If Trim(form.cboStyle.Text) = "" Then
            MsgBox("Please select a style", vbOKOnly, "Civil Site Design")
            Return
        End If
        Dim thisStyle As clsPlotDrawAllItems
        thisStyle = zdat.localPlotItems.getstyle(form.cboStyle.Text)
        If thisStyle Is Nothing Then
            MsgBox("Style cannot be found", vbOKOnly, "Civil Site Design")
            Return
        End If
        If Trim(form.cboSurface1.Text) = "" Then
            MsgBox("Please select a surface", vbOKOnly, "Civil Site Design")
            Return
        End If
        If Trim(form.txtsdescription.Text) = "" Then
            MsgBox("Please enter a description", vbOKOnly, "Civil Site Design")
            Return
        End If
        readfromform()
        somethingChanged()

        Dim objClass As New clsObjectPlanDataCollection
        objClass.drawToModelSpace = True
        objClass.updateFromForm = True
        dataClass.draw(objClass)
        MsgBox("Draw called")
    End Sub
    ''' <summary>
    ''' Cell 0 of the current row holds the point number; Val returns 0 for text such as "abc", and
    ''' such rows are rejected. For example "7" looks up entry 7.
    ''' </summary>
    Public Sub cmdMoveCurrentPt()
        If form.dataGridview1.CurrentCell Is Nothing Then Exit Sub
        Dim thisCurrentRow As Integer
        Dim thisCurrentNumber As Integer
        thisCurrentRow = form.dataGridview1.CurrentCell.RowIndex
        thisCurrentNumber = CInt(Val(form.dataGridview1.Rows(thisCurrentRow).Cells(0).Value))
        If thisCurrentNumber = 0 Then
            MsgBox("Please select a valid row", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If
        If Trim(form.cboStyle.Text) = "" Then
            MsgBox("Please select a style", vbOKOnly, "Civil Site Design")
            Return
        End If
        If Trim(form.cboSurface1.Text) = "" Then
            MsgBox("Please select a surface", vbOKOnly, "Civil Site Design")
            Return
        End If
        If Trim(form.txtsdescription.Text) = "" Then
            MsgBox("Please enter a description", vbOKOnly, "Civil Site Design")
            Return
        End If

        readfromform()
        Dim thisCurrentXY As Point3d
        ' The entry is looked up again after readfromform, so it reflects any edits made in the
        ' grid.
        Dim thisEntry As DATfrmRandomLabelsOBJECTCSDFLEX = dataClass.findEntryByNumber(thisCurrentNumber)
        If thisEntry Is Nothing Then
            MsgBox("Error. Point not found", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If
        thisCurrentXY = New Point3d(thisEntry.txtX.Value, thisEntry.txtY.Value, 0)

        Dim ed As Editor = ACADApp.DocumentManager.MdiActiveDocument.Editor
        Dim finalXY As Point3d
        Dim newLine As Integer
        Using ucsChg As EditorUserInteraction = ed.StartUserInteraction(clsACW.interactForm(form))
            Try
                ' The stored world position is converted into the current UCS to serve as the
                ' prompt's base point; the position picked then replaces the entry's X and Y.
                finalXY = clsACW.GetPoint(thisCurrentXY.TransformBy(ed.CurrentUserCoordinateSystem.Inverse), "Locate new position", False)
                thisEntry.txtX.setValueAndText(finalXY.X, 12, 3)
                thisEntry.txtY.setValueAndText(finalXY.Y, 12, 3)
                somethingChanged()
                Dim objClass As New clsObjectPlanDataCollection
                objClass.singleItemDraw = True
                ' Only the moved entry is redrawn.
                objClass.singleDataItem = thisEntry
                objClass.updateFromForm = True
                dataClass.draw(objClass)
                clsACW.SetUpdateFlag()
                clsACW.updateDrawing()
                clsACW.SetUpdateFlag()
                clsACW.updateDrawing()
            Catch ex As Exception
                ' Cancelling the pick returns before the grid refresh, so the grid keeps its
                ' earlier values.
                Exit Sub
            End Try
        End Using
        ' The row index is saved before writetoform rebuilds the grid so the same row can be
        ' selected again; a failed reselect is ignored.
        ignoreEvents = True
        newLine = form.dataGridview1.CurrentCell.RowIndex
        writetoform()
        Try
            form.dataGridview1.CurrentCell = form.dataGridview1.Rows(newLine).Cells(0)
        Catch ex As Exception

        End Try
        ignoreEvents = False
    End Sub
    ''' <summary>
    ''' Uses the same checks as PlotPoints. It then keeps prompting for points until GetPoint
    ''' throws, for example on ESC, which ends the loop through the empty Catch. Each picked point
    ''' becomes a new entry and is drawn right away. The grid is refreshed only once the loop ends.
    ''' </summary>
    Public Sub cmdAddLabels()
        'SELECT STYLE
        If Trim(form.cboStyle.Text) = "" Then
            MsgBox("Please select a style", vbOKOnly, "Civil Site Design")
            Return
        End If
        Dim thisStyle As clsPlotDrawAllItems
        thisStyle = zdat.localPlotItems.getstyle(form.cboStyle.Text)
        If thisStyle Is Nothing Then
            MsgBox("Style cannot be found", vbOKOnly, "Civil Site Design")
            Return
        End If
        If Trim(form.cboSurface1.Text) = "" Then
            MsgBox("Please select a surface", vbOKOnly, "Civil Site Design")
            Return
        End If
        If Trim(form.txtsdescription.Text) = "" Then
            MsgBox("Please enter a description", vbOKOnly, "Civil Site Design")
            Return
        End If
        readfromform()
        clsACW.clearCommand()

        Dim detectPointer As Point3d

        Dim ed As Editor = ACADApp.DocumentManager.MdiActiveDocument.Editor
        Using ucsChg As EditorUserInteraction = ed.StartUserInteraction(clsACW.interactForm(form))
            Try
                Do While True
                    detectPointer = clsACW.GetPoint("Locate required point")
                    ' The header values are read again on each pass, so every new entry uses the
                    ' settings currently on the form.
                    genericreadfromformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)
                    Dim newEntry As DATfrmRandomLabelsOBJECTCSDFLEX
                    newEntry = dataClass.addEntry(detectPointer.X, detectPointer.Y)
                    somethingChanged()
                    Dim objClass As New clsObjectPlanDataCollection
                    objClass.singleItemDraw = True
                    objClass.singleDataItem = newEntry
                    objClass.updateFromForm = True
                    objClass.drawToModelSpace = True
                    dataClass.draw(objClass)
                    clsACW.SetUpdateFlag()
                    clsACW.updateDrawing()
                Loop
            Catch ex As System.Exception
            End Try
        End Using
        writetoform()
    End Sub
    ''' <summary>
    ''' Deletes the current row's point with no confirmation. If an entry was removed, only its
    ''' drawing entities are erased. The grid is rewritten and PlotPoints then redraws the whole
    ''' set, showing its own messages if the style, surface or description is blank.
    ''' </summary>
    Public Sub cmdHardDelete()
        If form.dataGridview1.CurrentCell Is Nothing Then Exit Sub
        Dim thisCurrentRow As Integer
        Dim thisCurrentNumber As Integer
        Dim deletedItem As DATfrmRandomLabelsOBJECTCSDFLEX
        thisCurrentRow = form.dataGridview1.CurrentCell.RowIndex
        thisCurrentNumber = CInt(Val(form.dataGridview1.Rows(thisCurrentRow).Cells(0).Value))
        With dataClass
            deletedItem = .deletePointByNumber(thisCurrentNumber, True)
        End With
        If Not deletedItem Is Nothing Then
            Dim objClass As New clsObjectPlanDataCollection
            objClass.singleItemDraw = True
            objClass.singleDataItem = deletedItem
            objClass.updateFromForm = True
            objClass.drawToModelSpace = True
            dataClass.deleteDrawEntities(objClass)
        End If
        writetoform()
        somethingChanged()
        PlotPoints()
    End Sub

    Public Sub cmdresetedits()
        somethingChanged()
        MsgBox("reset edits")
    End Sub
    ''' <summary>
    ''' Rows hidden in the grid are stored with ideleted "1" by readfromflex, so reading first
    ''' passes soft-deleted rows to deleteUserItems.
    ''' </summary>
    Public Sub cmdDeleteSoftDeleted()
        readfromform()
        With dataClass
            .deleteUserItems(Nothing)
        End With
        writetoform()
        somethingChanged()
    End Sub
    ''' <summary>
    ''' The chosen style is captured first so that writetoform can select it again after the label
    ''' style list is rebuilt and the combos are refilled.
    ''' </summary>
    Public Sub cmdEditcboStyle()
        readfromform()
        editLabelStyle(modUtilStandard.comboSpecial.labelStyleSurfaces29, form.cboStyle.Text)
        currentDrawing.addLabelStylesToComboDict(modUtilStandard.comboSpecial.labelStyleSurfaces29)
        fillcombos()
        writetoform()
    End Sub
    ''' <summary>
    ''' The index returned by findNearestEntry is used directly as a grid row, so gridVar order must
    ''' match row order; a negative value means nothing was found and the selection is left
    ''' unchanged.
    ''' </summary>
    Public Sub cmdSelectPt()
        Dim pointEasting As Double
        Dim pointNorthing As Double
        Dim nNumber As Integer
        Dim ed As Editor = ACADApp.DocumentManager.MdiActiveDocument.Editor

        Using ucsChg As EditorUserInteraction = ed.StartUserInteraction(clsACW.interactForm(form))
            Try
                getMess1 = "Select point to edit"
                Dim pt As Point3d = clsACW.GetPoint(getMess1)
                pointEasting = pt.X
                pointNorthing = pt.Y
            Catch ex As Exception
                Exit Sub
            End Try
        End Using

        nNumber = dataClass.findNearestEntry(pointEasting, pointNorthing)
        If nNumber >= 0 Then
            form.dataGridview1.CurrentCell = form.dataGridview1.Rows(nNumber).Cells(0)
        End If
    End Sub
    ''' <summary>
    ''' The window size comes from txtDWindowSize. A negative value becomes 0.1, so "-5" gives 0.1,
    ''' while non-numeric text gives 0 and stays 0. Nothing happens when the row number is not
    ''' positive or findzoomRange returns Nothing.
    ''' </summary>
    Public Sub zoomToCurrentPoint()
        If form.dataGridview1.CurrentCell Is Nothing Then Exit Sub
        Dim thisCurrentRow As Integer
        Dim thisCurrentNumber As Integer
        thisCurrentRow = form.dataGridview1.CurrentCell.RowIndex
        thisCurrentNumber = CInt(Val(form.dataGridview1.Rows(thisCurrentRow).Cells(0).Value))
        If thisCurrentNumber > 0 Then
            Dim XYrange As Double
            XYrange = Val(form.txtDWindowSize.Text)
            If XYrange < 0 Then XYrange = 0.1
            Dim zoomRange As clsMaxMinXY
            With dataClass
                zoomRange = .findzoomRange(thisCurrentNumber, XYrange)
            End With

            If Not zoomRange Is Nothing Then
                With zoomRange
                    clsACW.ZoomWindow(.xMin, .yMin, .xMax, .yMax)
                End With
            End If
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds gridVar from scratch with one new entry per grid row, and genericReadFromFlexDICT
    ''' fills those entries and sets currentN. Hidden rows are marked ideleted "1" so soft deletes
    ''' survive the reread. removeNum then gives how many entries to drop from the end: with 5
    ''' entries and a result of 2, indexes 3 and 4 are removed.
    ''' </summary>
    Public Sub readfromflex()
        With dataClass
            Dim flexVar As New List(Of IFlexWriter)
            .gridVar.Clear()
            Dim thisentry As DATfrmRandomLabelsOBJECTCSDFLEX
            For i = 0 To form.dataGridview1.Rows.Count - 1
                thisentry = New DATfrmRandomLabelsOBJECTCSDFLEX
                .gridVar.Add(thisentry)
                flexVar.Add(thisentry)
            Next
            Dim currentN As Integer = -9999
            genericReadFromFlexDICT(form.dataGridview1, currentDrawing.comboDict, flexVar, currentN, 1)
            For i = 0 To dataClass.gridVar.Count - 1
                If form.dataGridview1.Rows(i).Visible = False Then dataClass.gridVar(i).ideleted.text = "1"
            Next
            Dim nonzeroNO As Integer
            nonzeroNO = removeNum(.gridVar.Count, currentN)
            .gridVar.RemoveRange(.gridVar.Count - nonzeroNO, nonzeroNO)
        End With
    End Sub
    ''' <summary>
    ''' Row i is assumed to show gridVar(i): Nothing entries are left out of the write, but the hide
    ''' loop still indexes grid rows by gridVar position. Entries marked ideleted "1" are written
    ''' and then hidden rather than left out.
    ''' </summary>
    Public Sub writetoform()
        ignoreEvents = True
        genericWriteToformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)
        Dim flexVar As New List(Of IFlexWriter)
        With dataClass
            Dim thisentry As DATfrmRandomLabelsOBJECTCSDFLEX
            For Each thisentry In .gridVar
                If Not thisentry Is Nothing Then flexVar.Add(thisentry)
            Next
            genericWriteToFlexDICT(form.dataGridview1, currentDrawing.comboDict, flexVar, False)
            For i = 0 To dataClass.gridVar.Count - 1
                If dataClass.gridVar(i).ideleted.text = "1" Then form.dataGridview1.Rows(i).Visible = False
            Next
        End With
        ignoreEvents = False
    End Sub


End Class

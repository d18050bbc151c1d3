' Drives a modal dialog for editing a DATfrmObjectSlopes data object. setUpForm maps the dialog's
' controls into controldict, fills the combo lists, writes the header fields and grid rows from
' the data, and then wires up the buttons and change handlers. The point commands hand control to
' the drawing editor so the user can pick locations. They write the picked coordinates into a grid
' entry or a new entry, redraw that entry and rewrite the grid. readfromform copies the header
' fields and grid rows back into the data, and the exit and OK buttons set the DialogResult that
' formResult reports.
Option Compare Text

Imports Bricscad.EditorInput
Imports Bricscad.ApplicationServices
Imports Teigha.Geometry
Imports System.Windows.Forms
Imports System.Drawing

Public Class clsfrmObjectSlopes
    Implements IFormDataEntry
    ''' <summary>
    ''' Created anew by each showForm call, so every member that touches the form needs showForm to
    ''' have run first.
    ''' </summary>
    Dim form As frmObjectSlopesCSD

    ''' <summary>
    ''' setUpForm reads it straight away for the caption, the combo lists and the written values, so
    ''' it must be set through currentDWGSET before showForm.
    ''' </summary>
    Public currentDrawing As clsALLData
    Public dataClass As DATfrmObjectSlopes
    ''' <summary>
    ''' Filled by getcontrollist in setUpForm. Every lookup by key in this class upper-cases the
    ''' control name first, so the keys are expected in upper case.
    ''' </summary>
    Public controldict As Dictionary(Of String, Control)
    ''' <summary>
    ''' The control defaults and the combo font are captured in setUpForm so that highlightForm can
    ''' undo the marking it did earlier.
    ''' </summary>
    Dim defaultBack As Color
    Dim defaultFore As Color
    Dim comboFont As Font
    ''' <summary>
    ''' Set by the change handlers and by the commands that alter data. exitForm uses it to choose
    ''' between validating and saving, or cancelling.
    ''' </summary>
    Dim itemChanged As Boolean = False
    ''' <summary>
    ''' Raised while code rewrites the grid, so that cellenter skips auto zoom during those row
    ''' changes.
    ''' </summary>
    Dim ignoreEvents As Boolean

    Public Sub New()


        ' Starts with an empty data object, which callers may replace through setObjPlan before
        ' the form is shown.
        dataClass = New DATfrmObjectSlopes

    End Sub

    ''' <summary>
    ''' Works in two passes. First, every control is returned to the stored default colours, and
    ''' each combo to the standard style and saved font, which clears earlier marking. Then each
    ''' reported change whose control exists is marked: a combo with flat bold text, any other
    ''' control with a yellow back colour. Changes that name unknown controls are skipped.
    ''' </summary>
    Public Sub highlightForm(changes As List(Of clsDataChecker)) Implements IFormDataEntry.highlightForm
        Dim search As String
        Dim changedcombo As ComboBox

        For Each kvp As KeyValuePair(Of String, Control) In controldict
            kvp.Value.BackColor = defaultBack
            kvp.Value.ForeColor = defaultFore
            If TypeOf kvp.Value Is ComboBox Then
                changedcombo = kvp.Value
                changedcombo.FlatStyle = FlatStyle.Standard
                changedcombo.Font = comboFont
            End If
        Next

        For Each dc As clsDataChecker In changes
            search = UCase(dc.controlName)
            If controldict.ContainsKey(search) Then
                ' A non-zero combo value makes the control be cast to ComboBox, so such entries
                ' must name a combo box.
                If dc.combo <> 0 Then

                    changedcombo = controldict(search)
                    changedcombo.FlatStyle = FlatStyle.Flat
                    changedcombo.Font = New Font(comboFont, FontStyle.Bold)

                Else
                    controldict(search).BackColor = Color.LemonChiffon
                End If

            End If
        Next

    End Sub

    ''' <summary>
    ''' Builds a fresh dialog and blocks until it closes; the outcome is then read through
    ''' formResult.
    ''' </summary>
    Public Sub showForm() Implements IFormDataEntry.showForm
        form = New frmObjectSlopesCSD
        setUpForm()
        form.ShowDialog()

    End Sub
    Public Sub setUpForm() Implements IFormDataEntry.setUpForm
        Dim kvp As KeyValuePair(Of String, Control)

        ' The form is new on each call, so the drawing name is appended to the designer caption
        ' only once.
        form.Text = form.Text & " " & currentDrawing.drawingName

        ' Must run before fillcombos and writetoform, which look controls up in controldict.
        getcontrollist(controldict, form)

        fillcombos()
        writetoform()

        ' Default colours are taken from the first control on the form and applied to every
        ' control when highlighting is cleared.
        defaultBack = form.Controls(0).BackColor
        defaultFore = form.Controls(0).ForeColor

        ' Keeps the font of the first combo found as the normal combo font. If the form has no
        ' combos, comboFont stays Nothing.
        For Each kvp In controldict
            If TypeOf kvp.Value Is ComboBox Then
                comboFont = kvp.Value.Font
                Exit For
            End If
        Next

        ' Handlers are attached only after the initial write, so filling the controls does not set
        ' itemChanged.
        addhandlers()

    End Sub
    ''' <summary>
    ''' Fills every header combo listed in dataClass.formVar from the drawing's combo dictionary,
    ''' then fills the grid's combo columns.
    ''' </summary>
    Public Sub fillcombos()
        Dim currentCombo As ComboBox

        For Each DF As clsDataStorage In dataClass.formVar

            If DF.controltype = controltype.combo Then
                currentCombo = controldict(UCase(DF.controlName))
                currentDrawing.comboDict.fillcombo(currentCombo, DF.combo)
            End If
        Next
        fillFlexCombos()

    End Sub
    Public Sub fillFlexCombos()
        ' This grid-row object is created only to read its field definitions, which name the grid
        ' combo columns by controlName.
        Dim dClass As New DATfrmObjectSlopesFLEX
        Dim theColumn As DataGridViewComboBoxColumn

        For Each DF As clsDataStorage In dClass.formVar
            If DF.controltype = controltype.flexCombo Then
                theColumn = form.DataGridView1.Columns(DF.controlName)
                currentDrawing.comboDict.fillcombo(theColumn, DF.combo)
            End If
        Next

    End Sub
    ''' <summary>
    ''' Reads the header fields first, then the grid rows; the grid read rebuilds dataClass.gridVar
    ''' from scratch.
    ''' </summary>
    Public Sub readfromform() Implements IFormDataEntry.readFromForm
        genericreadfromformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)
        readfromflex()

    End Sub
    Public Property setObjPlan As ITreeViewData Implements IFormDataEntry.setObjPlan
        Get
            Return dataClass
        End Get
        Set(value As ITreeViewData)
            dataClass = value
        End Set
    End Property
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
    ''' Meaningful only after ShowDialog has returned; any result other than OK counts as False.
    ''' </summary>
    Public Function formResult() As Boolean Implements IFormDataEntry.formResult
        If form.DialogResult = System.Windows.Forms.DialogResult.OK Then
            Return True
        Else
            Return False
        End If

    End Function

    Public WriteOnly Property currentDWGSET As clsALLData Implements IFormDataEntry.currentDWGSET
        Set(value As clsALLData)
            currentDrawing = value
        End Set
    End Property

    Public Sub addhandlers()

        AddHandler form.cmdOK.Click, AddressOf cmdOK_Click
        AddHandler form.cmdExit.Click, AddressOf exitForm
        AddHandler form.cmdApply.Click, AddressOf cmdApply_Click
        AddHandler form.cmdZoomPan.Click, AddressOf zoomPan
        AddHandler form.cmdPlotPoints.Click, AddressOf PlotPoints
        AddHandler form.cmdMoveCurrentPt.Click, AddressOf cmdMoveCurrentPt

        AddHandler form.cmdMoveEnd.Click, AddressOf cmdMoveEnd
        AddHandler form.cmdAddLabels.Click, AddressOf cmdAddLabels
        AddHandler form.cmdHardDelete.Click, AddressOf cmdHardDelete
        AddHandler form.cmdresetedits.Click, AddressOf cmdresetedits
        AddHandler form.cmdDeleteSoftDeleted.Click, AddressOf cmdDeleteSoftDeleted
        AddHandler form.cmdEditCboStyle.Click, AddressOf cmdEditcboStyle
        AddHandler form.cmdSelectPt.Click, AddressOf cmdSelectPt
        AddHandler form.cmdZoomPt.Click, AddressOf zoomToCurrentPoint

        ' Combo text edits, the start of any grid cell edit and description edits all mark the
        ' form as changed.
        For Each kvp As KeyValuePair(Of String, Control) In controldict
            If TypeOf kvp.Value Is ComboBox Then
                AddHandler kvp.Value.TextChanged, AddressOf somethingChanged
            End If
        Next

        AddHandler form.DataGridView1.CellBeginEdit, AddressOf somethingChanged
        AddHandler form.txtsdescription.TextChanged, AddressOf somethingChanged

        AddHandler form.DataGridView1.CellEnter, AddressOf cellenter

    End Sub
    ''' <summary>
    ''' Zooms on entering a row when chkAutoZoom is ticked, except while code is rewriting the grid.
    ''' </summary>
    Public Sub cellenter(sender As Object, e As DataGridViewCellEventArgs)

        If ignoreEvents = True Then Exit Sub

        If form.chkAutoZoom.Checked Then
            zoomToCurrentPoint()
        End If

    End Sub
    Public Sub somethingChanged()

        itemChanged = True

    End Sub
    ''' <summary>
    ''' Saves and closes without the blank and duplicate description checks that exitForm performs.
    ''' </summary>
    Public Sub cmdOK_Click()

        readfromform()
        form.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub
    ''' <summary>
    ''' When something has changed, saves the form and closes with OK only if the description is
    ''' non-blank and not a duplicate in the drawing. On either error a message is shown and
    ''' DialogResult is left unset, so the dialog stays open. With no changes the dialog closes with
    ''' Cancel.
    ''' </summary>
    Public Sub exitForm()
        Dim type As Integer
        Dim mess As String
        Dim result As String

        If itemChanged = True Then
            readfromform()

            If Trim(dataClass.description()) = "" Then
                type = -9999
                mess = "Error. Label set name is blank"
                result = GETTEXT(type, mess)

                okMessage(result)
            ElseIf currentDrawing.objectPlanDescriptionIsDuplicate(dataClass) Then
                type = -9999
                mess = "Error. Label set name is duplicate"
                result = GETTEXT(type, mess)

                okMessage(result)
            Else
                form.DialogResult = System.Windows.Forms.DialogResult.OK
            End If
        Else
            form.DialogResult = System.Windows.Forms.DialogResult.Cancel

        End If

    End Sub
    ''' <summary>
    ''' Saves the form and refreshes the data checker without closing the dialog.
    ''' </summary>
    Public Sub cmdApply_Click()
        Dim results As List(Of clsDataChecker) = Nothing

        readfromform()
        dataChecker.refresh()

        If Not results Is Nothing Then
            highlightForm(results)
        End If

    End Sub
    ''' <summary>
    ''' Hands control to the editor and issues a point prompt only so the user can zoom and pan. The
    ''' picked point is ignored, and any exception from the prompt is swallowed before control
    ''' returns to the form.
    ''' </summary>
    Public Sub zoomPan()
        Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor

        Using ed.StartUserInteraction(interactForm(form))
            Try
                getMess1 = GETTEXT(3655, "Use wheel zoom/pan.  Press ESC to finish")
                GetPoint(getMess1)
            Catch ex As Exception

            End Try
        End Using

    End Sub
    ''' <summary>
    ''' Marks the form changed and reads only the header fields, then draws every entry to model
    ''' space.
    ''' </summary>
    Public Sub PlotPoints()

        somethingChanged()
        genericreadfromformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)

        Dim collection As New clsObjectPlanDataCollection

        collection.drawToModelSpace = True
        collection.updateFromForm = True

        dataClass.draw(collection)

        MsgBox("Draw called")

    End Sub

    ''' <summary>
    ''' Lets the user pick a new end point (X2, Y2) for the current row's entry. The entry is found
    ''' by the number in the row's first cell. Val turns a blank or non-numeric cell into 0, and
    ''' that row is rejected. Style, surface and description must be filled in before anything is
    ''' picked.
    ''' </summary>
    Public Sub cmdMoveEnd()
        If form.DataGridView1.CurrentCell Is Nothing Then Exit Sub

        Dim cr As Integer = form.DataGridView1.CurrentCell.RowIndex
        Dim data As DATfrmObjectSlopesFLEX
        Dim cell As Integer = Val(form.DataGridView1.Rows(cr).Cells(0).Value)
        Dim oldPoint As Point3d
        Dim newPoint As Point3d

        If cell = 0 Then
            MsgBox("Please select a valid row", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        If Trim(form.cboStyle.Text) = "" Then
            MsgBox("Please select a style", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        If Trim(form.cboSurface1.Text) = "" Then
            MsgBox("Please select a surface", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        If Trim(form.txtsdescription.Text) = "" Then
            MsgBox("Please enter a description", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        data = dataClass.findEntryByNumber(cell)

        If data Is Nothing Then
            MsgBox("Error. Point not found", vbOKOnly, "Civil Site Design")
            Exit Sub
        Else
            ' The stored end point becomes the base point for the pick prompt.
            oldPoint = New Point3d(data.txtX2.Value, data.txtY2.Value, 0)

        End If

        Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        Using ed.StartUserInteraction(interactForm(form))
            Try

                Dim message As String = "Locate new position of end point"

                ' The stored point is mapped through the inverse of the current UCS before being
                ' passed to GetPoint as the base point.
                newPoint = GetPoint(oldPoint.TransformBy(ed.CurrentUserCoordinateSystem.Inverse), message, False)

                ' The picked coordinates are written back into the entry, which is then redrawn on
                ' its own.
                data.txtX2.setValueAndText(newPoint.X, 12, 3)
                data.txtY2.setValueAndText(newPoint.Y, 12, 3)
                Dim collection As New clsObjectPlanDataCollection
                collection.singleItemDraw = True
                collection.singleDataItem = data
                collection.updateFromForm = True

                dataClass.draw(collection)

                SetUpdateFlag()
                updateDrawing()

                SetUpdateFlag()
                updateDrawing()

            Catch
                ' A failed pick leaves the entry and the grid untouched.
                Exit Sub
            End Try
        End Using

        ' The row index is read again before writetoform rebuilds the grid, and that row is then
        ' reselected. writetoform clears ignoreEvents on return, so the reselection runs with
        ' events enabled. The Try absorbs an index that no longer exists.
        ignoreEvents = True
        cr = form.DataGridView1.CurrentCell.RowIndex
        writetoform()

        Try
            form.DataGridView1.CurrentCell = form.DataGridView1.Rows(cr).Cells(0)

        Catch ee As Exception

        End Try

        ignoreEvents = False
    End Sub

    ''' <summary>
    ''' Same sequence as cmdMoveEnd, but for the entry's start point (X1, Y1).
    ''' </summary>
    Public Sub cmdMoveCurrentPt()
        If form.DataGridView1.CurrentCell Is Nothing Then Exit Sub

        Dim cr As Integer = form.DataGridView1.CurrentCell.RowIndex
        Dim data As DATfrmObjectSlopesFLEX
        Dim cell As Integer = Val(form.DataGridView1.Rows(cr).Cells(0).Value)
        Dim oldPoint As Point3d
        Dim newPoint As Point3d

        If cell = 0 Then
            MsgBox("Please select a valid row", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        If Trim(form.cboStyle.Text) = "" Then
            MsgBox("Please select a style", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        If Trim(form.cboSurface1.Text) = "" Then
            MsgBox("Please select a surface", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        If Trim(form.txtsdescription.Text) = "" Then
            MsgBox("Please enter a description", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        data = dataClass.findEntryByNumber(cell)

        If data Is Nothing Then
            MsgBox("Error. Point not found", vbOKOnly, "Civil Site Design")
            Exit Sub
        Else
            oldPoint = New Point3d(data.txtX1.Value, data.txtY1.Value, 0)

        End If

        Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        Using ed.StartUserInteraction(interactForm(form))
            Try

                Dim message As String = "Locate new position of start point"

                newPoint = GetPoint(oldPoint.TransformBy(ed.CurrentUserCoordinateSystem.Inverse), message, False)

                data.txtX1.setValueAndText(newPoint.X, 12, 3)
                data.txtY1.setValueAndText(newPoint.Y, 12, 3)
                Dim collection As New clsObjectPlanDataCollection
                collection.singleItemDraw = True
                collection.singleDataItem = data
                collection.updateFromForm = True

                dataClass.draw(collection)

                SetUpdateFlag()
                updateDrawing()

                SetUpdateFlag()
                updateDrawing()

            Catch
                Exit Sub
            End Try
        End Using

        ignoreEvents = True
        cr = form.DataGridView1.CurrentCell.RowIndex
        writetoform()

        Try
            form.DataGridView1.CurrentCell = form.DataGridView1.Rows(cr).Cells(0)

        Catch ee As Exception

        End Try

        ignoreEvents = False

    End Sub


    ''' <summary>
    ''' Adds entries through repeated two-point picks. It first checks that a style is chosen and
    ''' exists in the local plot items, and that the surface and description are filled in. It then
    ''' saves the form so the existing grid rows are kept, and each pair of picks adds and draws one
    ''' new entry.
    ''' </summary>
    Public Sub cmdAddLabels()
        Dim data As DATfrmObjectSlopesFLEX
        Dim style As clsPlotDrawAllItems
        Dim point1 As Point3d
        Dim point2 As Point3d

        If Trim(form.cboStyle.Text) = "" Then
            MsgBox("Please select a style", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        style = zdat.localPlotItems.getstyle(form.cboStyle.Text)

        If style Is Nothing Then
            MsgBox("Style cannot be found", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        If Trim(form.cboSurface1.Text) = "" Then
            MsgBox("Please select a surface", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        If Trim(form.txtsdescription.Text) = "" Then
            MsgBox("Please enter a description", vbOKOnly, "Civil Site Design")
            Exit Sub
        End If

        readfromform()

        clearCommand()

        Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        ' Held in a variable rather than a Using block and disposed after the loop. The Catch
        ' swallows every exception, so the Dispose line is always reached.
        Dim editUI As EditorUserInteraction = ed.StartUserInteraction(interactForm(form))
        Try
            ' The loop has no exit test; it ends only when a call inside it throws, and the empty
            ' Catch then finishes the command.
            While 2 > 1

                Dim message As String = "Locate first point"
                point1 = GetPoint(message)
                message = "Locate second point"
                point2 = GetPoint(point1, message, True)

                ' Header fields are reread on each pass so each new entry takes the current header
                ' values.
                genericreadfromformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)

                data = dataClass.addEntry(point1.X, point1.Y, point2.X, point2.Y)

                Dim collection As New clsObjectPlanDataCollection

                collection.singleItemDraw = True
                collection.singleDataItem = data
                collection.updateFromForm = True
                collection.drawToModelSpace = True

                dataClass.draw(collection)

                SetUpdateFlag()
                updateDrawing()

            End While

        Catch ex As Exception

        End Try
        editUI.Dispose()

        ' The grid is rewritten once, after the loop, to show every entry that was added.
        writetoform()

    End Sub

    ''' <summary>
    ''' Removes the current row's entry by its number. If an entry comes back, its drawn entities
    ''' are deleted before the grid is refreshed and the form is marked changed.
    ''' </summary>
    Public Sub cmdHardDelete()
        If form.DataGridView1.CurrentCell Is Nothing Then Exit Sub

        Dim cr As Integer = form.DataGridView1.CurrentCell.RowIndex
        Dim cell As Integer = Val(form.DataGridView1.Rows(cr).Cells(0).Value)
        Dim data As DATfrmObjectSlopesFLEX

        data = dataClass.deletePointByNumber(cell, True)

        If Not data Is Nothing Then
            Dim collection As New clsObjectPlanDataCollection
            collection.singleItemDraw = True
            collection.singleDataItem = data
            collection.updateFromForm = True
            dataClass.deleteDrawEntities(collection)
        End If

        writetoform()

        somethingChanged()

    End Sub

    Public Sub cmdresetedits()

        somethingChanged()
        MsgBox("reset edits")

    End Sub


    ''' <summary>
    ''' Removes items through deleteUserItems, then refreshes the grid and marks the form changed.
    ''' </summary>
    Public Sub cmdDeleteSoftDeleted()

        dataClass.deleteUserItems(Nothing)
        writetoform()

        somethingChanged()

    End Sub

    ''' <summary>
    ''' Saves the form first, because fillcombos and writetoform rebuild the controls from the data.
    ''' The style named in cboStyle is edited, the label styles are reloaded into the combo
    ''' dictionary, and the form is refilled so the updated list appears.
    ''' </summary>
    Public Sub cmdEditcboStyle()

        readfromform()
        editLabelStyle(comboSpecial.labelStyleSurfaces29, form.cboStyle.Text)
        currentDrawing.addLabelStylesToComboDict(comboSpecial.labelStyleSurfaces29)
        fillcombos()
        writetoform()

    End Sub

    ''' <summary>
    ''' Picks a point and makes the nearest entry's row current, which fires cellenter and may auto
    ''' zoom. A failed pick exits before any search.
    ''' </summary>
    Public Sub cmdSelectPt()
        Dim point2 As Point3d
        Dim pointx As Double
        Dim pointy As Double
        Dim ed As Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
        Using ed.StartUserInteraction(interactForm(form))
            Try

                getMess1 = "Select point to edit"

                point2 = GetPoint(getMess1)

                pointx = point2.X
                pointy = point2.Y

            Catch
                Exit Sub
            End Try
        End Using

        ' The result is used directly as a grid row index, so it matches only while gridVar and
        ' the grid rows are in the same order. Negative values are ignored.
        Dim selectedPoint As Integer = dataClass.findNearestEntry(pointx, pointy)

        If selectedPoint >= 0 Then

            form.DataGridView1.CurrentCell = form.DataGridView1.Rows(selectedPoint).Cells(0)

        End If

    End Sub

    ''' <summary>
    ''' Zooms the view to a window around the current row's entry, sized from txtDWindowSize.
    ''' </summary>
    Public Sub zoomToCurrentPoint()

        Dim cr As Integer
        Dim cell As Integer

        If form.DataGridView1.CurrentCell Is Nothing Then Exit Sub

        cr = form.DataGridView1.CurrentCell.RowIndex
        cell = Val(form.DataGridView1.Rows(cr).Cells(0).Value)

        If cell > 0 Then
            Dim xyRange As clsMaxMinXY
            Dim defaultZoomDistance As Double

            ' Val gives 0 for non-numeric text. A negative size such as -5 becomes 0.1, while 0 is
            ' passed on unchanged.
            defaultZoomDistance = Val(form.txtDWindowSize.Text)

            If defaultZoomDistance < 0 Then defaultZoomDistance = 0.1

            ' A Nothing range means no zoom takes place.
            xyRange = dataClass.findzoomRange(cell, defaultZoomDistance)

            If Not xyRange Is Nothing Then

                With xyRange
                    ZoomWindow(.xMin, .yMin, .xMax, .yMax)

                End With


            End If

        End If

        Exit Sub


    End Sub

    ''' <summary>
    ''' Rebuilds dataClass.gridVar from the grid. One new entry per grid row is added to both
    ''' gridVar and a temporary list, the generic reader fills them from the cells, and removeNum
    ''' says how many entries to drop from the end. For example, with 6 rows and a removeCount of 1,
    ''' index 5 is removed, leaving 5 entries.
    ''' </summary>
    Public Sub readfromflex()
        ' This local variable refers to the same object as the field.
        Dim dataClass = Me.dataClass

        Dim temp As New List(Of IFlexWriter)
        Dim intCol As Integer
        Dim i As Integer
        Dim removeCount As Integer

        ' Existing entries are replaced by new ones, so values not held in grid cells are not
        ' carried over.
        dataClass.gridVar.Clear()

        For i = 0 To form.DataGridView1.Rows.Count - 1
            Dim DF As New DATfrmObjectSlopesFLEX
            dataClass.gridVar.Add(DF)
            temp.Add(DF)
        Next

        intCol = -9999

        genericReadFromFlexDICT(form.DataGridView1, currentDrawing.comboDict, temp, intCol, 1)

        removeCount = removeNum(dataClass.gridVar.Count, intCol)

        dataClass.gridVar.RemoveRange(dataClass.gridVar.Count - removeCount, removeCount)

    End Sub

    ''' <summary>
    ''' Writes the header fields, then the grid rows, with ignoreEvents raised so row changes do not
    ''' trigger auto zoom. The flag is cleared on return even if a caller had raised it.
    ''' </summary>
    Public Sub writetoform()

        ignoreEvents = True

        genericWriteToformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)

        Dim temp As New List(Of IFlexWriter)

        ' Nothing entries are skipped, so when any are present grid row positions can differ from
        ' gridVar indexes.
        For Each task As DATfrmObjectSlopesFLEX In dataClass.gridVar
            If Not task Is Nothing Then
                temp.Add(task)
            End If
        Next

        genericWriteToFlexDICT(form.DataGridView1, currentDrawing.comboDict, temp, False) 'have false here as blank lines can cause form errors

        ignoreEvents = False
        Exit Sub
    End Sub

End Class

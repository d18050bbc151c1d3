' Ties a data object, holding header fields and a grid of point entries, to a modal dialog for
' placing and editing labels at picked points in the active CAD drawing. setUpForm maps the
' controls by upper-cased name, fills the combos, writes the data to the form, then attaches
' handlers, so currentDWGSET and setObjPlan must be set before showForm. Edits flow back through
' readfromform (header, then grid), and the picking commands add, move or delete entries on
' dataClass and redraw only the affected entry. itemChanged decides whether exitForm closes with
' OK or Cancel, and ignoreEvents stops the grid's CellEnter from auto-zooming while writetoform
' repopulates it.
Option Compare Text
Imports Teigha.Geometry

Public Class clsfrmRandomOffsetsOBJECTCSD
	Implements IFormDataEntry

	''' <summary>
	''' Created fresh on each showForm call; every handler in addhandlers is attached to this
	''' instance.
	''' </summary>
	Private form As frmRandomOffsetsOBJECTCSD
	''' <summary>
	''' Supplies the drawing name, the combo dictionary, label-style lists and the duplicate-name
	''' check, so it must be assigned before setUpForm runs.
	''' </summary>
	Public currentDrawing As clsALLData
	Public dataClass As New DATfrmRandomOffsetsOBJECTCSD
	''' <summary>
	''' Keys are upper-case control names, which is why every lookup goes through UCase;
	''' getcontrollist fills it in setUpForm.
	''' </summary>
	Public controldict As Dictionary(Of String, Control)
	''' <summary>
	''' Captured from the form's first control and restored to every control at the start of each
	''' highlightForm call.
	''' </summary>
	Private defaultBack As Color
	Private defaultFore As Color

	''' <summary>
	''' Font of the first combo found in controldict; highlightForm derives the bold highlight font
	''' from it and restores it afterwards.
	''' </summary>
	Private comboFont As Font
	''' <summary>
	''' Set by user edits and by readfromform; exitForm treats false as nothing to save and returns
	''' Cancel.
	''' </summary>
	Private itemChanged As Boolean
	Private ignoreEvents As Boolean

	''' <summary>
	''' Every control is reset to its defaults before marking, so highlights from an earlier call
	''' never linger. Combos are marked with a flat style and bold font, other controls with a
	''' LemonChiffon background, and changes naming a control missing from controldict are skipped.
	''' </summary>
	Public Sub highlightForm(ByVal changes As List(Of clsDataChecker)) Implements IFormDataEntry.highlightForm
		Dim key As String
		For Each kvp As KeyValuePair(Of String, Control) In controldict
			kvp.Value.BackColor = defaultBack
			kvp.Value.ForeColor = defaultFore
			If TypeOf kvp.Value Is ComboBox Then
				Dim combobox As ComboBox = kvp.Value
				combobox.FlatStyle = FlatStyle.Standard
				combobox.Font = comboFont
			End If
		Next

		'highlight changes
		For Each ch As clsDataChecker In changes
			key = UCase(ch.controlName)
			If controldict.ContainsKey(key) Then
				If ch.combo Then
					Dim combobox As ComboBox = controldict(key)
					combobox.FlatStyle = FlatStyle.Flat
					combobox.Font = New Font(comboFont, FontStyle.Bold)
				Else
					controldict(key).BackColor = Color.LemonChiffon
				End If
			End If
		Next
	End Sub

	''' <summary>
	''' ShowDialog blocks until the dialog closes, so formResult is only meaningful after this
	''' returns.
	''' </summary>
	Public Sub showForm() Implements IFormDataEntry.showForm
		form = New frmRandomOffsetsOBJECTCSD
		setUpForm()
		form.ShowDialog()
	End Sub

	''' <summary>
	''' controldict must be filled before fillcombos and writetoform, since both look controls up by
	''' name. Handlers are attached last, so the TextChanged events raised while writetoform fills
	''' the combos do not set itemChanged.
	''' </summary>
	Public Sub setUpForm() Implements IFormDataEntry.setUpForm
		form.Text = form.Text & " " & currentDrawing.drawingName
		Call getcontrollist(controldict, form)

		fillcombos()
		writetoform()

		defaultBack = form.Controls(0).BackColor
		defaultFore = form.Controls(0).ForeColor
		For Each kvp As KeyValuePair(Of String, Control) In controldict
			If TypeOf kvp.Value Is ComboBox Then
				comboFont = kvp.Value.Font
				Exit For
			End If
		Next
		addhandlers()
	End Sub

	''' <summary>
	''' A header entry of combo type whose upper-cased name is not in controldict makes the
	''' dictionary indexer throw KeyNotFoundException.
	''' </summary>
	Public Sub fillcombos()
		For Each li As clsDataStorage In dataClass.formVar 'fill basic combos
			If li.controltype = controltype.combo Then
				Dim combo As ComboBox = controldict(UCase(li.controlName))
				currentDrawing.comboDict.fillcombo(combo, li.combo)
			End If
		Next
		fillFlexCombos()
	End Sub

	Public Sub fillFlexCombos()
		' A new, empty entry object is created only to read its field descriptors; each flex-combo
		' descriptor's controlName must match a grid column name.
		Dim dat As New DATfrmRandomOffsetsOBJECTCSDFLEX
		For Each li As clsDataStorage In dat.formVar
			If li.controltype = controltype.flexCombo Then
				Dim column As DataGridViewComboBoxColumn = form.DataGridView1.Columns(li.controlName)
				currentDrawing.comboDict.fillcombo(column, li.combo)
			End If
		Next
	End Sub

	Public Sub readfromform()
		' Set before reading, so every caller that reads the form (style edit, plotting) also
		' counts as a change for exitForm.
		itemChanged = True
		genericreadfromformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)
		readfromflex()
	End Sub

#Region "implementation"
	Public Property setObjPlan As ITreeViewData Implements IFormDataEntry.setObjPlan
		Get
			Return dataClass
		End Get
		Set(value As ITreeViewData)
			' dataClass is typed as DATfrmRandomOffsetsOBJECTCSD, so assigning any other
			' ITreeViewData implementation fails with a cast error at run time.
			dataClass = value
		End Set
	End Property

	Private Sub readFromFormImpl() Implements IFormDataEntry.readFromForm
		readfromform()
	End Sub


	WriteOnly Property currentRoadSet As clsDummyRoad Implements IFormDataEntry.currentRoadSet
		Set(value As clsDummyRoad)
			Throw New NotImplementedException()
		End Set
	End Property

	WriteOnly Property dataClassSET As IPlotBandLocation Implements IFormDataEntry.dataClassSET
		Set(value As IPlotBandLocation)
			Throw New NotImplementedException()
		End Set
	End Property

	Sub showFormSET() Implements IFormDataEntry.showFormSET
		showForm()
	End Sub

	Public Function formResult() As Boolean Implements IFormDataEntry.formResult
		' OK is only ever set by exitForm, after the description has passed both checks.
		If form.DialogResult = DialogResult.OK Then
			Return True
		Else
			Return False
		End If
	End Function

	WriteOnly Property currentDWGSET() As clsALLData Implements IFormDataEntry.currentDWGSET
		Set(value As clsALLData)
			currentDrawing = value
		End Set
	End Property

#End Region
	''' <summary>
	''' somethingChanged takes no parameters; VB's relaxed delegate conversion lets it handle
	''' TextChanged and CellBeginEdit anyway.
	''' </summary>
	Public Sub addhandlers()
		AddHandler form.cmdOK.Click, AddressOf cmdOK_Click
		AddHandler form.cmdExit.Click, AddressOf exitForm
		AddHandler form.cmdApply.Click, AddressOf cmdApply_Click
		AddHandler form.cmdZoomPan.Click, AddressOf zoomPan
		AddHandler form.cmdPlotPoints.Click, AddressOf PlotPoints
		AddHandler form.cmdMoveCurrentPt.Click, AddressOf cmdMoveCurrentPt
		AddHandler form.cmdAddLabels.Click, AddressOf cmdAddLabels
		AddHandler form.cmdHardDelete.Click, AddressOf cmdHardDelete
		AddHandler form.cmdresetedits.Click, AddressOf cmdresetedits
		AddHandler form.cmdDeleteSoftDeleted.Click, AddressOf cmdDeleteSoftDeleted
		AddHandler form.cmdEditCboStyle.Click, AddressOf cmdEditcboStyle
		AddHandler form.cmdSelectPt.Click, AddressOf cmdSelectPt
		AddHandler form.cmdZoomPt.Click, AddressOf zoomToCurrentPoint

		'check for changes
		For Each kvp As KeyValuePair(Of String, Control) In controldict
			If TypeOf kvp.Value Is ComboBox Then
				AddHandler kvp.Value.TextChanged, AddressOf somethingChanged
			End If
		Next

		'the datagrid
		AddHandler form.DataGridView1.CellBeginEdit, AddressOf somethingChanged
		AddHandler form.txtsdescription.TextChanged, AddressOf somethingChanged
		AddHandler form.DataGridView1.CellEnter, AddressOf cellenter
		AddHandler form.DataGridView1.CellMouseClick, AddressOf DataGridView1_CellMouseClick

	End Sub

	Private Sub DataGridView1_CellMouseClick(sender As Object, e As DataGridViewCellMouseEventArgs)
		Dim rownumber As Integer = e.RowIndex
		' Rows whose column 1 (description) is blank are ignored. Column 6 runs the same sequence
		' as cmdEditcboStyle: the form is read first, so writetoform does not overwrite unsaved
		' edits after the style lists are refilled.
		If rownumber < 0 Then Return 'header row
		If Trim(form.DataGridView1.Rows(rownumber).Cells(1).Value) = "" Then	'check that a description has been entered
			Return
		End If
		Dim col As Integer = e.ColumnIndex
		Select Case col
			Case 6			'edit the label style
				readfromform()
				editLabelStyle(comboSpecial.labelStyleSurfaces29, form.cboStyle.Text)
				currentDrawing.addLabelStylesToComboDict(comboSpecial.labelStyleSurfaces29)
				fillcombos()
				writetoform()
		End Select
	End Sub

	Public Sub cellenter(sender As Object, e As DataGridViewCellEventArgs)
		' Setting CurrentCell from code also raises CellEnter; this flag keeps programmatic grid
		' rewrites from zooming the drawing.
		If ignoreEvents Then Return
		'zoom to new point
		If form.chkAutoZoom.Checked = True Then zoomToCurrentPoint()
	End Sub

	Public Sub somethingChanged()	'text has changed
		itemChanged = True
	End Sub

	Public Sub cmdOK_Click()
	End Sub

	Public Sub exitForm()
		' A blank description shows an error and leaves the dialog open. A duplicate name also
		' leaves it open, and only a valid name sets OK, which closes the modal dialog.
		If itemChanged Then
			readfromform()
			If Trim(dataClass.description) = "" Then			'check that a description has been entered
				Dim mess As String = GETTEXT(-9999, "Error. Label set name is blank")
				okMessage(mess)
				Return
			End If

			If currentDrawing.objectPlanDescriptionIsDuplicate(dataClass) Then		'check that the description is not a duplicate
				Dim mess As String = GETTEXT(-9999, "Error. Label set name is duplicate")
				okMessage(mess)
			Else
				form.DialogResult = DialogResult.OK
			End If
		Else
			form.DialogResult = DialogResult.Cancel
		End If
	End Sub

	Public Sub cmdApply_Click()
	End Sub

	Public Sub zoomPan()
		Dim ed As Bricscad.EditorInput.Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
		' Any exception from the point prompt is caught, so the interaction simply ends and
		' control returns to the dialog.
		Using st As Bricscad.EditorInput.EditorUserInteraction = ed.StartUserInteraction(clsACW.interactForm(form))
			Try
				getMess1 = GETTEXT(3655, "Use wheel zoom/pan.  Press ESC to finish")
				clsACW.GetPoint(getMess1)
			Catch ex As Exception
			End Try
		End Using
	End Sub

	Public Sub PlotPoints()
		' Checks run in order (style chosen, style found, surface, description), and the first
		' failure shows a message and stops.
		If Trim(form.cboStyle.Text) = "" Then
			MsgBox("Please select a style", , "Civil Site Design")
			Return
		End If
		Dim sStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(form.cboStyle.Text)
		If sStyle Is Nothing Then
			MsgBox("Style cannot be found", , "Civil Site Design")
			Return
		End If
		If Trim(form.cboSurface1.Text) = "" Then
			MsgBox("Please select a surface", , "Civil Site Design")
			Return
		End If
		If Trim(form.txtsdescription.Text) = "" Then
			MsgBox("Please enter a description", , "Civil Site Design")
			Return
		End If

		' Marking the change after reading ensures exitForm will validate and save the drawn
		' state.
		readfromform() 'this sets the description property for the dataclass, so we can find it in the tree
		somethingChanged()
		'do the draw
		Dim c As New clsObjectPlanDataCollection
		' Draws every entry to model space, unlike the single-item draws used by the move and add
		' commands.
		c.drawToModelSpace = True
		c.updateFromForm = True
		dataClass.draw(c)
		MsgBox("Draw called")
	End Sub


	Public Sub cmdMoveCurrentPt()
		If form.DataGridView1.CurrentCell Is Nothing Then Return 'no selected row
		Dim ind As Integer = form.DataGridView1.CurrentCell.RowIndex
		' Column 0 holds the entry number; Val returns 0 for blank or non-numeric text, and 0 is
		' rejected.
		Dim index As Integer = Val(form.DataGridView1.Rows(ind).Cells(0).Value)	'the line number
		If index = 0 Then
			MsgBox("Please select a valid row", , "Civil Site Design")
			Return
		End If
		If Trim(form.cboStyle.Text) = "" Then
			MsgBox("Please select a style", , "Civil Site Design")
			Return
		End If
		If Trim(form.cboSurface1.Text) = "" Then
			MsgBox("Please select a surface", , "Civil Site Design")
			Return
		End If
		If Trim(form.txtsdescription.Text) = "" Then
			MsgBox("Please enter a description", , "Civil Site Design")
			Return
		End If
		Dim datarray As DATfrmRandomOffsetsOBJECTCSDFLEX = dataClass.findEntryByNumber(index)
		If datarray Is Nothing Then
			MsgBox("Error. Point not found", , "Civil Site Design")
			Return
		End If
		Dim pt1 As New Point3d(datarray.txtX1.Value, datarray.txtY1.Value, 0)	'the original point coordinate
		Dim pt2 As Point3d	'the end point

		Dim ed As Bricscad.EditorInput.Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
		Using st As Bricscad.EditorInput.EditorUserInteraction = ed.StartUserInteraction(clsACW.interactForm(form))
			Const mess As String = "Locate new position"
			Try
				' The stored X/Y are transformed by the inverse of the current UCS before being
				' used as the base point for the rubber-band pick.
				Dim tp1 As Point3d = pt1.TransformBy(ed.CurrentUserCoordinateSystem.Inverse())
				pt2 = clsACW.GetPoint(tp1, mess, False)
				' Only the moved entry is updated and redrawn. A cancelled or failed pick returns
				' before the grid is rewritten.
				datarray.txtX1.setValueAndText(pt2.X, 12, 3)	'set x
				datarray.txtY1.setValueAndText(pt2.Y, 12, 3)	'set y
				'set draw options
				Dim draw As New clsObjectPlanDataCollection
				draw.singleItemDraw = True
				draw.singleDataItem = datarray
				draw.updateFromForm = True
				dataClass.draw(draw)

				clsACW.SetUpdateFlag()
				clsACW.updateDrawing()

				clsACW.SetUpdateFlag()
				clsACW.updateDrawing()
			Catch ex As Exception
				Return
			End Try
		End Using
		ignoreEvents = True
		' The grid is rewritten from dataClass, then the same row index is reselected; the Try
		' covers a row that no longer exists.
		Dim currentRow As Integer = form.DataGridView1.CurrentCell.RowIndex
		writetoform()
		Try
			form.DataGridView1.CurrentCell = form.DataGridView1.Rows(currentRow).Cells(0)
		Catch ex As Exception

		End Try

		ignoreEvents = False
	End Sub

	Public Sub cmdAddLabels()
		If Trim(form.cboStyle.Text) = "" Then
			MsgBox("Please select a style", , "Civil Site Design")
			Return
		End If
		Dim sStyle As clsPlotDrawAllItems = zdat.localPlotItems.getstyle(form.cboStyle.Text)
		If sStyle Is Nothing Then
			MsgBox("Style cannot be found", , "Civil Site Design")
			Return
		End If
		If Trim(form.cboSurface1.Text) = "" Then
			MsgBox("Please select a surface", , "Civil Site Design")
			Return
		End If
		If Trim(form.txtsdescription.Text) = "" Then
			MsgBox("Please enter a description", , "Civil Site Design")
			Return
		End If
		' The header is read once here for validation and again after every pick inside the loop.
		readfromform() 'this sets the description property for the dataclass, so we can find it in the tree

		clsACW.clearCommand()
		Dim pt2 As Point3d
		Dim ed As Bricscad.EditorInput.Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
		Using st As Bricscad.EditorInput.EditorUserInteraction = ed.StartUserInteraction(clsACW.interactForm(form))
			Const mess As String = "Locate required point"
			' Each pick adds one entry at the picked X/Y and draws only that entry. The loop ends
			' only when the prompt or draw throws, and the grid is refreshed once afterwards.
			Do
				Try
					pt2 = clsACW.GetPoint(mess)
					genericreadfromformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)	'must be done each time.
					Dim datArray As DATfrmRandomOffsetsOBJECTCSDFLEX = dataClass.addEntry(pt2.X, pt2.Y)
					'set draw options
					Dim draw As New clsObjectPlanDataCollection
					draw.singleItemDraw = True
					draw.singleDataItem = datArray
					draw.updateFromForm = True
					draw.drawToModelSpace = True
					dataClass.draw(draw)

					clsACW.SetUpdateFlag()
					clsACW.updateDrawing()
				Catch ex As Exception
					Exit Do
				End Try
			Loop

		End Using


		writetoform()

	End Sub


	Public Sub cmdHardDelete()
		'get index no
		If form.DataGridView1.CurrentCell Is Nothing Then Return
		Dim rowno As Integer = form.DataGridView1.CurrentCell.RowIndex
		Dim index As Integer = Val(form.DataGridView1.Rows(rowno).Cells(0).Value)	'the line number
		'delete entry
		Dim dc As DATfrmRandomOffsetsOBJECTCSD = dataClass
		' The entry number comes from column 0 as in cmdMoveCurrentPt. If an entry was removed,
		' its drawn entities are erased, then the grid is rewritten and PlotPoints redraws
		' everything, subject to its own input checks.
		Dim deletedItem As DATfrmRandomOffsetsOBJECTCSDFLEX = dc.deletePointByNumber(index, True)
		If deletedItem IsNot Nothing Then
			'remove from drawing
			Dim draw As New clsObjectPlanDataCollection
			draw.singleItemDraw = True
			draw.singleDataItem = deletedItem
			draw.updateFromForm = True
			dataClass.deleteDrawEntities(draw)
		End If
		writetoform()
		somethingChanged()
		PlotPoints()
	End Sub

	Public Sub cmdresetedits()
		' Only marks the form as changed and shows a message; no data is reset.
		somethingChanged()
		MsgBox("reset edits")
	End Sub

	Public Sub cmdDeleteSoftDeleted()
		Dim dc As DATfrmRandomOffsetsOBJECTCSD = dataClass
		' Rewriting the grid afterwards drops the removed entries from view.
		dc.deleteUserItems(Nothing)
		writetoform()
		somethingChanged()
	End Sub

	Public Sub cmdEditcboStyle()
		readfromform()
		editLabelStyle(comboSpecial.labelStyleSurfaces29, form.cboStyle.Text)
		currentDrawing.addLabelStylesToComboDict(comboSpecial.labelStyleSurfaces29)
		fillcombos()
		writetoform()
	End Sub

	Public Sub cmdSelectPt()
		'select the next point
		Dim editor As Bricscad.EditorInput.Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
		Dim pt As Point3d
		Dim x As Double
		Dim y As Double
		Using st As Bricscad.EditorInput.EditorUserInteraction = editor.StartUserInteraction(clsACW.interactForm(form))
			Try
				getMess1 = "Select point to edit"
				pt = clsACW.GetPoint(getMess1)
				x = pt.X
				y = pt.Y
			Catch ex As Exception
				Return
			End Try
		End Using
		' The nearest entry's index is used directly as the grid row index, and a negative value
		' means no match. Setting CurrentCell raises CellEnter, so auto-zoom follows when it is
		' checked.
		Dim ind As Integer = dataClass.findNearestEntry(x, y)
		If ind >= 0 Then
			form.DataGridView1.CurrentCell = form.DataGridView1.Rows(ind).Cells(0)
		End If
	End Sub


	Public Sub zoomToCurrentPoint()
		If form.DataGridView1.CurrentCell Is Nothing Then Return 'no selected row
		Dim ind As Integer = form.DataGridView1.CurrentCell.RowIndex
		Dim index As Integer = Val(form.DataGridView1.Rows(ind).Cells(0).Value)	'the line number
		If index > 0 Then
			' Val gives 0 for non-numeric text, and 0 is kept while negatives become 0.1. For
			' example, "-5" zooms with 0.1 and "abc" with 0. findzoomRange returns Nothing when
			' the entry has no range, and then no zoom happens.
			Dim dval As Double = Val(form.txtDWindowSize.Text)
			If dval < 0 Then dval = 0.1
			Dim mrz As clsMaxMinXY = dataClass.findzoomRange(index, dval)
			If mrz IsNot Nothing Then
				With mrz
					clsACW.ZoomWindow(.xMin, .yMin, .xMax, .yMax)
				End With
			End If
		End If
	End Sub


	''' <summary>
	''' read the values from the flex grid to the class
	'''它从网格中读取数据到"Dat Class"中
	''' </summary>
	Public Sub readfromflex()
		' gridVar is rebuilt from scratch with one empty entry per grid row, the generic reader
		' fills them, and removeNum, given the row count and lnindex, decides how many trailing
		' entries are dropped from the end.
		Dim dc As DATfrmRandomOffsetsOBJECTCSD = dataClass
		Dim iflexlist As New List(Of IFlexWriter)
		dc.gridVar.Clear()
		For i As Integer = 0 To form.DataGridView1.Rows.Count - 1
			Dim rrr As New DATfrmRandomOffsetsOBJECTCSDFLEX
			dc.gridVar.Add(rrr)
			iflexlist.Add(rrr)
		Next
		'read the placing list
		Dim lnindex As Integer = -9999
		genericReadFromFlexDICT(form.DataGridView1, currentDrawing.comboDict, iflexlist, lnindex, 1)
		Dim numtoremove As Integer = removeNum(dc.gridVar.Count, lnindex)
		dc.gridVar.RemoveRange(dc.gridVar.Count - numtoremove, numtoremove)
	End Sub

	Public Sub writetoform()
		' ignoreEvents stays set while both header and grid are written. Nothing entries in
		' gridVar are skipped, so grid rows follow the non-null entries in order.
		ignoreEvents = True
		genericWriteToformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)
		Dim iFlexList As New List(Of IFlexWriter)
		Dim dc As DATfrmRandomOffsetsOBJECTCSD = dataClass
		For Each ln As DATfrmRandomOffsetsOBJECTCSDFLEX In dc.gridVar
			If ln IsNot Nothing Then iFlexList.Add(ln)
		Next
		genericWriteToFlexDICT(form.DataGridView1, currentDrawing.comboDict, iFlexList, False)
		ignoreEvents = False
	End Sub

End Class

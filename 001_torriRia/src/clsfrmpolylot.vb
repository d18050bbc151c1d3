' Runs a modal editor dialog for one saved site of polyline lots. showform looks up the site,
' fills the dialog's combos and fields, attaches the control handlers and shows the dialog. The
' site (polylots) and the selected lot (currentItem) are shared state for every handler. readform
' copies dialog settings into the site, and writetoform and writeInCoords copy the site and the
' current lot back into the grids. Handlers that change points usually call readform first, then
' refresh the grid and save with polylots.write. Closing the dialog reads and saves the site once
' more.
Option Compare Text
Imports System.Drawing
Imports System.Windows.Forms
Imports Teigha.Geometry

Public Class clsfrmpolylot
	''' <summary>
	''' Created fresh in showform, so the handlers attached in addHandlers belong to one dialog
	''' instance only.
	''' </summary>
	Private form As frmPolyLot
	Private currentDwg As clsALLData
	''' <summary>
	''' Site being edited; every point change, default and dialog setting is stored here and
	''' persisted through write("").
	''' </summary>
	Private polylots As clsPolylineLotsCollection2
	''' <summary>
	''' Lot shown in gridCoords; Nothing until a lot is picked, chosen or added, and reset by
	''' deleteLot. The side and point handlers use it directly, and turnOnButtons hides their
	''' buttons when no lot is selected.
	''' </summary>
	Private currentItem As clsPolylineLotsOnePoly1 = Nothing
	''' <summary>
	''' Maps the lot combo's display text to saved names; it is replaced each time
	''' polylots.fillcombo returns a new mapping.
	''' </summary>
	Private currentCombo As clsComboOptions
	''' <summary>
	''' Built in fillcombos with the computed-Z entry first, followed by the surface entries copied
	''' from combo 8.
	''' </summary>
	Private surfaceCombo As clsComboOptions
	Private alignCombo As clsComboOptions
	Private polyLinePointsLabelStyles As clsComboOptions
	Private combodict As clsComboDict
	''' <summary>
	''' Point under the last right-click or zoom request; ContextMenuStrip1_ItemClicked edits it and
	''' then sets it back to Nothing.
	''' </summary>
	Private rightClickMenuDataItem As clsPolylineLotsPoint0
	''' <summary>
	''' Single-entry option list rebuilt on each right-click so the clicked menu text can be mapped
	''' back through readText.
	''' </summary>
	Private contextRightMenu As clsComboOptions
	''' <summary>
	''' True after a mouse-down on the defaults grid and False after one on the coordinate grid;
	''' writeInCoords uses it to redraw the defaults grid once instead of the coordinates.
	''' </summary>
	Private writeToDefaults As Boolean
	Public Sub showform(savedName As String)
		currentDwg = returnCurrentDrawing()
		Call currentDwg.setUpCombos()
		' An unknown saved name shows an error with the name appended and returns before any
		' dialog is created.
		polylots = currentDwg.polylots.returnSitebySavedName(savedName)
		If polylots Is Nothing Then
			Dim mess As String = GETTEXT(-9999, "Error. Site not found")
			mess = mess & " " & savedName
			Call okMessage(mess)
			Exit Sub
		End If
		' Private dictionary holding only entries 2 and 8, taken from the drawing's own combo
		' dictionary.
		combodict = New clsComboDict
		Dim cmbo = currentDwg.comboDict.combos(CStr(2))
		combodict.combos.Add(CStr(2), cmbo)
		cmbo = currentDwg.comboDict.combos(CStr(8))
		combodict.combos.Add(CStr(8), cmbo)

		form = New frmPolyLot
		Dim mess01 As String = GETTEXT(-9999, "Site")
		Dim mess02 As String = GETTEXT(-9999, "Plate Editor")
		mess01 = mess01 & " " & polylots.name & " " & mess02
		form.Text = mess01
		' fillcombos must run before writetoform, because writetoform writes through surfaceCombo,
		' alignCombo and polyLinePointsLabelStyles, which are created there.
		Call fillcombos()
		Call writetoform()
		Call addHandlers()
		' Blocks until the dialog closes; the FormClosing handler has already read and saved the
		' site by the time this returns.
		Dim value As Integer = Bricscad.ApplicationServices.Application.ShowModalDialog(form)

	End Sub
	''' <summary>
	''' Bound to cmdDraw; the click handler has two parameters, so relaxed delegate conversion can
	''' only match this parameterless overload, and a click always refreshes the drawing.
	''' </summary>
	Public Sub draw()
		Call draw(True)
	End Sub
	''' <summary>
	''' Reads the dialog into the site, recalculates, draws, builds the 3D polyline, and refreshes
	''' the drawing only when updateAtEnd is True.
	''' </summary>
	Public Sub draw(updateAtEnd As Boolean)
		Call readform()
		Call polylots.calculationRoutine()
		Call polylots.draw(False, False)
		Call polylots.create3DPoly(False)
		If updateAtEnd Then
			Call clsACW.SetUpdateFlag()
			Call clsACW.updateDrawing()
		End If
	End Sub
	Public Sub fillcombos()
		currentCombo = polylots.fillcombo(form.cboCurrentItem)
		Call fillLayerlistCombo(form.cboLayerName)
		Call zdat.myFonts.fontsAddToCombo(form.cboTextStyle)
		Call currentDwg.addSurfaceToCOmboDict()
		Call currentDwg.addAlignmentsToComboDict()
		' Surface choices are the entries of combo 8, preceded by "[*Z]" so that "(Computed Z)"
		' can be chosen instead of a surface.
		Dim cmboTIn As clsComboOptions = currentDwg.comboDict.combos(CStr(8))
		surfaceCombo = New clsComboOptions
		Call surfaceCombo.addTRX2("[*Z]", "(Computed Z)")
		For Each item In cmboTIn.comboitems
			Call surfaceCombo.addTRX2(item.ARDEnglish, item.VariableText)
		Next
		alignCombo = currentDwg.comboDict.combos(CStr(54))

		Call surfaceCombo.fillcombo(form.cboSurface1, True)
		Call surfaceCombo.fillcombo(form.cboSurface2, True)
		Call alignCombo.fillcombo(form.cboALignment, True)

		' The label style list is rebuilt before it is read, so the combo offers the styles
		' currently in the drawing.
		Call currentDwg.addLabelStylesToComboDict(comboSpecial.labelStyleSurfaces29)
		polyLinePointsLabelStyles = currentDwg.comboDict.combos(comboSpecial.labelStyleSurfaces29)
		Call polyLinePointsLabelStyles.fillcombo(form.cboPolylinePointsLabelStyle, True)

	End Sub
	Public Sub addHandlers()

		' Handlers are attached once per showform; because each call creates a new form, no
		' handler is attached twice to the same control.
		AddHandler form.cmdAddLot.Click, AddressOf addLot
		AddHandler form.cmdDeleteLot.Click, AddressOf deleteLot

		AddHandler form.cmdAddSide1.Click, AddressOf addSide1
		AddHandler form.cmdAddSide2.Click, AddressOf addSide2

		AddHandler form.cmdDeleteSide1.Click, AddressOf deleteSide1
		AddHandler form.cmdDeleteSide2.Click, AddressOf deleteSide2

		AddHandler form.cmdAddRandom.Click, AddressOf addRandom
		AddHandler form.cmdAddOnside.Click, AddressOf addOnSide

		AddHandler form.cboCurrentItem.SelectionChangeCommitted, AddressOf Me.cboCurrentItem_SelectionChangeCommitted
		AddHandler form.gridCoords.CellMouseDown, AddressOf gridCoords_CellMouseDown
		AddHandler form.ContextMenuStrip1.ItemClicked, AddressOf ContextMenuStrip1_ItemClicked
		AddHandler form.flexDefaults.CellMouseDown, AddressOf defaults_CellMouseDown
		AddHandler form.FormClosing, AddressOf closing

		AddHandler form.cmdDraw.Click, AddressOf draw
		AddHandler form.cmdEditPointsLabelStyle.Click, AddressOf pointslabelstyle
		AddHandler form.cmdZoomPan.Click, AddressOf zoompan
		AddHandler form.cmdZoomPt.Click, AddressOf zoompoint
		AddHandler form.cmdPick.Click, AddressOf pickLot

	End Sub
	''' <summary>
	''' Lets the user click near a lot and selects that lot. Lots whose alignment gives an offset
	''' for the point are collected, and those within minOffset are preferred. If none are that
	''' close, the first three after sorting are offered instead. With several candidates a chooser
	''' dialog is shown, and after OK the first entry of the list handed to it is used. The loop
	''' repeats only when no lot is found; a cancelled pick or a cancelled chooser ends it.
	''' </summary>
	Public Sub pickLot()
		Dim mess01 As String
		Dim PToPick As Point3d
		Dim rOffsetNear As Double
		Dim roffset As Double

		Do
			mess01 = GETTEXT(-9999, "Select required lot")
			' Proximity limit taken from defaultDub(5.0, 15.0). For example, with a limit of 5,
			' offsets of 3 and 20 give one candidate and no chooser, while offsets of 8, 20, 30
			' and 40 give no close lot, so the first three after sorting go to the chooser.
			Dim minOffset As Double = zdat.myDefaults.defaultDub(5.0, 15.0)
			Try
				PToPick = clsACW.GetPoint(mess01)
				Dim nearestMinOffset As New List(Of clsNearCodeLine)
				Dim nearest As New List(Of clsNearCodeLine)
				For Each aLot In polylots.lots
					If aLot.polyalignment.checkOffsetSeg(PToPick.X, PToPick.Y, rOffsetNear, roffset) Then
						Dim aNearLine As New clsNearCodeLine
						aNearLine.signedOffset = roffset
						aNearLine.pointChainage = rOffsetNear
						aNearLine.offsetDistToPoint = Math.Abs(roffset)
						aNearLine.roadname = aLot.name
						aNearLine.roadDisplayName = aLot.name
						nearest.Add(aNearLine)
						If Math.Abs(roffset) < minOffset Then
							nearestMinOffset.Add(aNearLine)
						End If
					End If
				Next
				' Whenever nearest is empty, nearestMinOffset is empty too, so this test amounts
				' to "no lot had a valid offset".
				If nearestMinOffset.Count = 0 And nearest.Count = 0 Then
					Dim mess As String = GETTEXT(-9999, "Error. No lots found")
					Call okMessage(mess)
					Continue Do
				End If
				If nearestMinOffset.Count = 0 Then
					'take the three nearest
					nearest.Sort()
					Dim nnum As Integer = Math.Min(3, nearest.Count)
					For i As Integer = 0 To nnum - 1
						nearestMinOffset.Add(nearest(i))
					Next
				End If

				If nearestMinOffset.Count > 1 Then
					'multiple lots found
					Dim frmSel As New frmSideBdyClosest
					frmSel.nearest = nearestMinOffset
					Dim showResult = Bricscad.ApplicationServices.Application.ShowModalDialog(frmSel)
					If showResult = DialogResult.OK Then

					Else
						Exit Do

					End If
				End If
				Dim foundNm = nearestMinOffset(0).roadname

				' Setting Text in code does not raise SelectionChangeCommitted, so the handler is
				' called directly to save the old lot and load the new one.
				form.cboCurrentItem.Text = foundNm
				Call cboCurrentItem_SelectionChangeCommitted(Nothing, Nothing)

			Catch ex As System.Exception
				Exit Do
			End Try


			Exit Do
		Loop
	End Sub
	Public Sub zoompan()
		Dim ed As Bricscad.EditorInput.Editor = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument.Editor
		' StartUserInteraction lets the user work in the drawing while the modal dialog is open;
		' GetPoint waits, and ESC raises an exception that is caught here so the zoom simply ends.
		Using ed.StartUserInteraction(clsACW.interactForm(form))
			Try
				Dim contI As Integer = 3655
				getMess1 = GETTEXT(contI, "Use wheel zoom/pan.  Press ESC to finish")
				Call clsACW.GetPoint(getMess1)
			Catch ex As System.Exception
			End Try
		End Using
	End Sub
	''' <summary>
	''' Zooms to the point on the selected grid row. The row is matched through the rowNumber values
	''' that addlinestogrid records, and the window is built around that single point and widened by
	''' the typed size.
	''' </summary>
	Public Sub zoompoint()
		Dim icol As Integer
		Dim irow As Integer
		If form.gridCoords.CurrentCell Is Nothing Then
			Exit Sub
		End If
		icol = form.gridCoords.CurrentCell.ColumnIndex
		irow = form.gridCoords.CurrentCell.RowIndex
		rightClickMenuDataItem = currentItem.findCoordLine(irow)
		If rightClickMenuDataItem Is Nothing Then
			Dim mess As String = GETTEXT(-9999, "Error. Please select a data row")
			Call okMessage(mess)
			Exit Sub
		End If
		Dim mxmn As New clsMaxMinXY
		Call mxmn.checkPt(rightClickMenuDataItem.x, rightClickMenuDataItem.y)
		Dim dwind As Double = myUVal(form.txtDWindowSize.Text)

		' The typed size is stored before the fallback is applied, so a typed 0 is saved as 0
		' while the zoom uses the default from defaultDub(20.0, 50.0).
		polylots.zoomWindow = dwind
		If dwind < 0.001 Then
			dwind = zdat.myDefaults.defaultDub(20.0, 50.0)
		End If

		Call mxmn.applyOffset(dwind)
		Call clsACW.ZoomWindow(mxmn.xMin, mxmn.yMin, mxmn.xMax, mxmn.yMax)

	End Sub
	''' <summary>
	''' After the style editor closes, the list is rebuilt and the name is written back, so a new or
	''' renamed style stays selected.
	''' </summary>
	Public Sub pointslabelstyle()
		Dim thename As String = form.cboPolylinePointsLabelStyle.Text
		Call editLabelStyle(comboSpecial.labelStyleSurfaces29, thename)
		Call currentDwg.addLabelStylesToComboDict(comboSpecial.labelStyleSurfaces29)
		polyLinePointsLabelStyles = currentDwg.comboDict.combos(comboSpecial.labelStyleSurfaces29)
		Call polyLinePointsLabelStyles.fillcombo(form.cboPolylinePointsLabelStyle, True)
		form.cboPolylinePointsLabelStyle.Text = thename
	End Sub
	''' <summary>
	''' Runs on every close, whatever the dialog result, so dialog settings are always saved with
	''' the site.
	''' </summary>
	Public Sub closing()
		Call readform()
		Call polylots.write("")
	End Sub
	''' <summary>
	''' Right-click on the defaults grid opens the edit menu for one of the four defaults. Any
	''' button sets writeToDefaults, so the next writeInCoords redraws the defaults grid rather than
	''' the coordinates.
	''' </summary>
	Public Sub defaults_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs)
		rightClickMenuDataItem = Nothing
		writeToDefaults = True  'just write defaults to the form
		If form.flexDefaults.CurrentCell Is Nothing Then
			Exit Sub
		End If
		Dim icol As Integer
		Dim irow As Integer

		If e.Button = MouseButtons.Right Then
			If e.RowIndex < 0 Then Exit Sub
			' Only rows 0 to 3 exist as defaults; addSide1 and addSide2 use them in order for
			' front, building, swale and back.
			If e.RowIndex > 3 Then Exit Sub
			icol = e.ColumnIndex
			irow = e.RowIndex
			rightClickMenuDataItem = polylots.defaults(irow)
			If rightClickMenuDataItem Is Nothing Then
				Dim mess As String = GETTEXT(-9999, "Error. Please select a data row")
				Call okMessage(mess)
				Exit Sub
			End If
			form.ContextMenuStrip1.Items.Clear()

			contextRightMenu = New clsComboOptions
			Dim dropList As New List(Of String)
			Dim itemstring As String = rightClickMenuDataItem.editText
			If Trim(itemstring) <> "" Then
				' The menu has one option under key 1, labelled with the point's own editText or
				' with "Edit" when that text is blank.
				Call contextRightMenu.addTRX2(1, itemstring)
			Else
				Call contextRightMenu.addTRX2(1, "Edit")
			End If

			dropList.Add(contextRightMenu.translatedText("1"))
			For Each rectype In dropList
				form.ContextMenuStrip1.Items.Add(rectype)
			Next
			' The Boolean overload of cellPosition positions the menu against flexDefaults instead
			' of gridCoords.
			form.ContextMenuStrip1.Show(form.flexDefaults, cellPosition(irow, icol, True))

		Else

		End If
	End Sub
	''' <summary>
	''' When auto zoom is checked, any mouse button zooms to the clicked row's point with a default
	''' size from defaultDub(5.0, 20.0). A right-click then also opens the one-item edit menu.
	''' Heading rows written by addlinestogrid carry no point's rowNumber, so findCoordLine is
	''' relied on to reject them.
	''' </summary>
	Public Sub gridCoords_CellMouseDown(sender As Object, e As DataGridViewCellMouseEventArgs)
		rightClickMenuDataItem = Nothing
		writeToDefaults = False

		If form.gridCoords.CurrentCell Is Nothing Then
			Exit Sub
		End If
		Dim icol As Integer
		Dim irow As Integer
		If form.chkAutoZoom.Checked Then
			If e.RowIndex < 0 Then Exit Sub
			icol = e.ColumnIndex
			irow = e.RowIndex
			rightClickMenuDataItem = currentItem.findCoordLine(irow)
			If rightClickMenuDataItem Is Nothing Then
				Dim mess As String = GETTEXT(-9999, "Error. Please select a data row")
				Call okMessage(mess)
				Exit Sub
			End If
			Dim mxmn As New clsMaxMinXY
			Call mxmn.checkPt(rightClickMenuDataItem.x, rightClickMenuDataItem.y)
			Dim dwind As Double = myUVal(form.txtDWindowSize.Text)

			If dwind < 0.001 Then
				dwind = zdat.myDefaults.defaultDub(5.0, 20.0)
			End If

			Call mxmn.applyOffset(dwind)
			Call clsACW.ZoomWindow(mxmn.xMin, mxmn.yMin, mxmn.xMax, mxmn.yMax)
		End If

		If e.Button = MouseButtons.Right Then
			If e.RowIndex < 0 Then Exit Sub
			icol = e.ColumnIndex
			irow = e.RowIndex
			rightClickMenuDataItem = currentItem.findCoordLine(irow)
			If rightClickMenuDataItem Is Nothing Then
				Dim mess As String = GETTEXT(-9999, "Error. Please select a data row")
				Call okMessage(mess)
				Exit Sub
			End If
			form.ContextMenuStrip1.Items.Clear()

			contextRightMenu = New clsComboOptions
			Dim dropList As New List(Of String)
			Dim itemstring As String = rightClickMenuDataItem.editText
			If Trim(itemstring) <> "" Then
				Call contextRightMenu.addTRX2(1, itemstring)
			Else
				Call contextRightMenu.addTRX2(1, "Edit")
			End If

			dropList.Add(contextRightMenu.translatedText("1"))
			form.ContextMenuStrip1.Items.Clear()
			For Each rectype In dropList
				form.ContextMenuStrip1.Items.Add(rectype)
			Next
			form.ContextMenuStrip1.Show(form.gridCoords, cellPosition(irow, icol))

		Else

		End If

	End Sub
	''' <summary>
	''' The menu only ever holds one option, so any click opens the side editor for the stored
	''' point; the value of reply plays no part.
	''' </summary>
	Public Sub ContextMenuStrip1_ItemClicked(sender As Object, e As ToolStripItemClickedEventArgs)

		Dim cText As String = e.ClickedItem.Text
		Dim reply As Integer = contextRightMenu.readText(cText)
		If rightClickMenuDataItem Is Nothing Then Exit Sub
		' Dialog values are read first, so the side editor and the save that follows both see the
		' current settings.
		Call readform()
		Dim frmSide As New clsfrmPolyLineLotSide
		frmSide.generalEdit = True
		frmSide.generalEditSetting = rightClickMenuDataItem.locationSetting
		frmSide.currentItemLot = currentItem
		frmSide.currentpoint = rightClickMenuDataItem

		If currentItem IsNot Nothing Then
			' Finds the lot's front, back, swale and building points related to the chosen point,
			' so the editor shows it in the context of its side.
			currentItem.findallsidePoints(frmSide.currentpoint, frmSide.frontPoint, frmSide.backPoint, frmSide.swalePoint, frmSide.buildPoint)
		End If
		frmSide.polylots = polylots
		Call frmSide.showform()
		' Refreshes whichever grid was clicked, through the writeToDefaults flag, then saves and
		' clears the stored point.
		Call writeInCoords()

		Call polylots.write("")
		rightClickMenuDataItem = Nothing
	End Sub
	''' <summary>
	''' Returns the top-left corner of a gridCoords cell, moved 15 pixels down so the menu opens
	''' below the cell's top edge; a cell top at y=40 gives 55.
	''' </summary>
	Public Function cellPosition(row As Integer, col As Integer) As Point
		Dim m As Point = form.gridCoords.GetCellDisplayRectangle(col, row, True).Location
		m.Y = m.Y + 15
		Return m
	End Function
	''' <summary>
	''' Same calculation for flexDefaults; the def argument only selects this overload, and its
	''' value is ignored.
	''' </summary>
	Public Function cellPosition(row As Integer, col As Integer, def As Boolean) As Point
		Dim m As Point = form.flexDefaults.GetCellDisplayRectangle(col, row, True).Location
		m.Y = m.Y + 15
		Return m
	End Function
	''' <summary>
	''' Adds a lot from a picked polyline. The GetPoly label repeats the pick when the polyline
	''' already belongs to a lot in this site or no alignment can be built from it. Cancelling the
	''' pick, or entering a blank name, leaves the site unchanged.
	''' </summary>
	Public Sub addLot()
		Dim mess As String
		mess = GETTEXT(-9999, "Select front of lot")
GetPoly:
		Dim apoly As BricscadDb.AcadLWPolyline = clsACW.getPickFirstPolyline(mess, "")
		If apoly Is Nothing Then
			Exit Sub
		End If
		If polylots.polylineinuse(apoly.Handle) Then
			mess = GETTEXT(-9999, "Error. This polyline has already been used")
			Call okMessage(mess)
			GoTo GetPoly
		End If
		Dim newpolyLot As New clsPolylineLotsOnePoly1
		newpolyLot.polyHandle = apoly.Handle
		If Not newpolyLot.createAlignment() Then
			GoTo GetPoly
		End If
		Dim newName As String
		Dim errMessage As String
		Dim currentNames As List(Of String) = polylots.returnNames

		mess = GETTEXT(-9999, "Please enter name for new lot")
		errMessage = GETTEXT(-9999, "Error. Name already used")
		newName = getNewName(currentNames, mess, errMessage, "Lot", True)
		If Trim(newName) = "" Then
			Exit Sub
		End If
		newpolyLot.name = newName
		' The plate number comes from the drawing's whole lots collection rather than from this
		' site, and the GUID is derived from that number.
		newpolyLot.plateNo = returnCurrentDrawing().polylots.getnextplateno()

		newpolyLot.guid = createPlateUGUID(newpolyLot.plateNo)
		polylots.lots.Add(newpolyLot)
		newpolyLot.parentCollection = polylots
		' Dialog settings are read before writing, so the save stores them along with the new lot.
		Call readform()

		Call polylots.write("")

		' currentItem is set directly, so no selection event is needed once the combo shows the
		' new name.
		currentItem = newpolyLot
		currentCombo = polylots.fillcombo(form.cboCurrentItem)
		form.cboCurrentItem.Text = newName
		Call writeInCoords()
		Call turnOnButtons(True)

	End Sub
	Public Sub deleteLot()
		If currentItem Is Nothing Then
			Exit Sub
		End If
		Call polylots.deleteEntry(currentItem)
		currentItem = Nothing
		form.gridCoords.Rows.Clear()
		Call polylots.write("")
		Call turnOnButtons(False)
		Call polylots.fillcombo(form.cboCurrentItem)
	End Sub
	''' <summary>
	''' Defines side 1 of the current lot, or reopens it. Only when side 1 has no points does the
	''' user pick near the lot front. The chosen front and back vertices must be unassigned on this
	''' lot and must have no elevation assigned on another plate; otherwise the pick repeats. A
	''' cancelled pick exits without opening the editor.
	''' </summary>
	Public Sub addSide1()
		Call readform()
		Dim frmSide As New clsfrmPolyLineLotSide
		frmSide.currentItemLot = currentItem
		Dim ifrontPt As Integer
		Dim ibackPt As Integer
		If currentItem.side1.Count = 0 Then
			Do
				Try
					Dim mess As String = GETTEXT(-9999, "Select Side 1, near FRONT")
					Dim sPoint As Point3d = clsACW.GetPoint(mess)
					Dim rOffsetNear As Double
					Dim roffset As Double
					If currentItem.findlotSideFront(sPoint.X, sPoint.Y, ifrontPt, ibackPt) Then
						If currentItem.polypoints(ifrontPt).locationSetting <> 0 Then
							mess = GETTEXT(-9999, "Error. Front point is already used as:")
							mess = mess & " " & currentItem.polypoints(ifrontPt).sideText

							Call okMessage(mess)
							Continue Do
						End If
						If currentItem.polypoints(ibackPt).locationSetting <> 0 Then
							mess = GETTEXT(-9999, "Error. Back point is already used as:")
							mess = mess & " " & currentItem.polypoints(ibackPt).sideText
							Call okMessage(mess)
							Continue Do
						End If
						If polylots.xyLocationAssigned(currentItem.polypoints(ifrontPt), currentItem.plateNo) Then
							mess = GETTEXT(-9999, "Error. Front Point elevation is already assigned")
							Call okMessage(mess)
							Continue Do
						End If
						If polylots.xyLocationAssigned(currentItem.polypoints(ibackPt), currentItem.plateNo) Then
							mess = GETTEXT(-9999, "Error. Back Point elevation is already assigned")
							Call okMessage(mess)
							Continue Do
						End If
						' Location codes 1 and 4 mark front and back; the building and swale
						' points added below use codes 2 and 3.
						currentItem.polypoints(ifrontPt).sideText = "S1-F"
						currentItem.polypoints(ifrontPt).locationSetting = 1
						currentItem.polypoints(ibackPt).sideText = "S1-B"
						currentItem.polypoints(ibackPt).locationSetting = 4
					Else
						mess = GETTEXT(-9999, "Error. Unable to find the side. Please click on the line")
						Call okMessage(mess)
						Continue Do
					End If
				Catch ex As System.Exception
					Exit Sub
				End Try
				Exit Do
			Loop


		End If
		frmSide.frontPoint = currentItem.findSidePt("S1-F")
		frmSide.backPoint = currentItem.findSidePt("S1-B")

		' New side points start with the dialog's building and swale distances, which the earlier
		' readform put into polylots; building is always element 0 and swale element 1.
		If currentItem.side1.Count = 0 Then
			'add in new existing point
			Dim newExPt As New clsPolylineLotsPoint0
			newExPt.pointNo = "S1-2"
			newExPt.pointSource = "Side1"
			newExPt.sideText = "Building1"
			newExPt.distanceFrom = polylots.txtDistToBuild
			newExPt.frontBackPtNum = ifrontPt
			newExPt.dataType = polyLotType.sideOne2
			newExPt.locationSetting = 2
			currentItem.side1.Add(newExPt)

			newExPt = New clsPolylineLotsPoint0
			newExPt.pointNo = "S1-3"
			newExPt.pointSource = "Side1"
			newExPt.frontBackPtNum = ibackPt
			newExPt.sideText = "Swale1"
			newExPt.distanceFrom = polylots.txtDistToSwale
			newExPt.dataType = polyLotType.sideOne2
			newExPt.locationSetting = 3
			currentItem.side1.Add(newExPt)
		End If

		frmSide.buildPoint = currentItem.side1(0)
		frmSide.swalePoint = currentItem.side1(1)
		setType(currentItem.side1, 2)
		' The site is recalculated before default relations are copied, and defaults 0 to 3 are
		' applied in front, building, swale, back order.
		Call polylots.calculationRoutine()
		Call setInitialRelation(frmSide.frontPoint, polylots.defaults(0))
		Call setInitialRelation(frmSide.buildPoint, polylots.defaults(1))
		Call setInitialRelation(frmSide.swalePoint, polylots.defaults(2))
		Call setInitialRelation(frmSide.backPoint, polylots.defaults(3))
		frmSide.polylots = polylots
		Call frmSide.showform()
		Call writeInCoords()
	End Sub
	''' <summary>
	''' Gives a point a copy of a default's relation, but only when the default has one and the
	''' point has none. The default is serialized, and the part before the first "|" in its first
	''' string is parsed with Val as the relation ID; for "7|abc" the ID is 7. A new relation of
	''' that kind is then built and loaded from the full string, so the point receives its own
	''' object rather than a shared one.
	''' </summary>
	Public Sub setInitialRelation(newpoint As clsPolylineLotsPoint0, DefaultVal As clsPolylineLotsPoint0)
		If DefaultVal Is Nothing Then
			Exit Sub
		End If
		If DefaultVal.Relation Is Nothing Then
			Exit Sub
		End If
		If newpoint.Relation IsNot Nothing Then
			'this line already has a relation
			Exit Sub
		End If
		Dim rel2 As New List(Of String)
		DefaultVal.Relation.makestring(rel2)
		If rel2.Count = 0 Then Exit Sub
		Dim rest = Split(rel2(0), "|", 2)
		Dim relID As DataID = CInt(Val(rest(0)))
		Dim relClass As IPolyLotRelate = polylotClassFactory(relID)
		newpoint.Relation = relClass
		newpoint.Relation.breakString(rel2(0))

	End Sub
	''' <summary>
	''' Returns the front and back vertices to unassigned (code 0) and drops the side points.
	''' Nothing is saved here; the change is written by the next save, at the latest when the dialog
	''' closes.
	''' </summary>
	Public Sub deleteSide1()
		Dim pt1 As clsPolylineLotsPoint0 = currentItem.findSidePt("S1-F")
		If pt1 IsNot Nothing Then
			pt1.sideText = ""
			pt1.locationSetting = 0
		End If
		pt1 = currentItem.findSidePt("S1-B")
		If pt1 IsNot Nothing Then
			pt1.sideText = ""
			pt1.locationSetting = 0
		End If

		currentItem.side1.Clear()
		Call writeInCoords()
	End Sub
	''' <summary>
	''' Mirrors addSide1 for side 2, using the S2 labels and point type 3.
	''' </summary>
	Public Sub addSide2()
		Call readform()
		Dim frmSide As New clsfrmPolyLineLotSide
		frmSide.currentItemLot = currentItem
		Dim ifrontPt As Integer
		Dim ibackPt As Integer
		If currentItem.side2.Count = 0 Then
			Do
				Try
					Dim mess As String = GETTEXT(-9999, "Select Side 2, near FRONT")
					Dim sPoint As Point3d = clsACW.GetPoint(mess)
					Dim rOffsetNear As Double
					Dim roffset As Double
					If currentItem.findlotSideFront(sPoint.X, sPoint.Y, ifrontPt, ibackPt) Then
						If currentItem.polypoints(ifrontPt).locationSetting <> 0 Then
							mess = GETTEXT(-9999, "Error. Front point is already used as:")
							mess = mess & " " & currentItem.polypoints(ifrontPt).sideText

							Call okMessage(mess)
							Continue Do
						End If

						If currentItem.polypoints(ibackPt).locationSetting <> 0 Then
							mess = GETTEXT(-9999, "Error. Back point is already used as:")
							mess = mess & " " & currentItem.polypoints(ibackPt).sideText
							Call okMessage(mess)
							Continue Do
						End If
						If polylots.xyLocationAssigned(currentItem.polypoints(ifrontPt), currentItem.plateNo) Then
							mess = GETTEXT(-9999, "Error. Front Point elevation is already assigned")
							Call okMessage(mess)
							Continue Do
						End If
						If polylots.xyLocationAssigned(currentItem.polypoints(ibackPt), currentItem.plateNo) Then
							mess = GETTEXT(-9999, "Error. Back Point elevation is already assigned")
							Call okMessage(mess)
							Continue Do
						End If


						currentItem.polypoints(ifrontPt).sideText = "S2-F"
						currentItem.polypoints(ifrontPt).locationSetting = 1
						currentItem.polypoints(ibackPt).sideText = "S2-B"
						currentItem.polypoints(ibackPt).locationSetting = 4
					Else
						mess = GETTEXT(-9999, "Error. Unable to find the side. Please click on the line")
						Call okMessage(mess)
						Continue Do
					End If
				Catch ex As System.Exception
					Exit Sub
				End Try
				Exit Do
			Loop


		End If

		frmSide.frontPoint = currentItem.findSidePt("S2-F")
		frmSide.backPoint = currentItem.findSidePt("S2-B")
		If currentItem.side2.Count = 0 Then
			'add in new existing point
			Dim newExPt As New clsPolylineLotsPoint0

			newExPt.pointNo = "S2-2"
			newExPt.pointSource = "Side2"
			newExPt.sideText = "Building2"
			newExPt.frontBackPtNum = ifrontPt
			newExPt.distanceFrom = polylots.txtDistToBuild
			' The side 2 building point starts with a no-elevation relation, so setInitialRelation
			' leaves that point's default unapplied.
			newExPt.Relation = New clsLotNoElevation
			newExPt.dataType = polyLotType.sideTwo3
			newExPt.locationSetting = 2
			currentItem.side2.Add(newExPt)

			newExPt = New clsPolylineLotsPoint0
			newExPt.pointNo = "S2-3"
			newExPt.pointSource = "Side2"
			newExPt.sideText = "Swale2"
			newExPt.frontBackPtNum = ibackPt
			newExPt.distanceFrom = polylots.txtDistToSwale
			newExPt.dataType = polyLotType.sideTwo3
			newExPt.locationSetting = 3
			currentItem.side2.Add(newExPt)
		End If

		frmSide.buildPoint = currentItem.side2(0)
		frmSide.swalePoint = currentItem.side2(1)
		setType(currentItem.side2, 3)
		Call polylots.calculationRoutine()
		Call setInitialRelation(frmSide.frontPoint, polylots.defaults(0))
		Call setInitialRelation(frmSide.buildPoint, polylots.defaults(1))
		Call setInitialRelation(frmSide.swalePoint, polylots.defaults(2))
		Call setInitialRelation(frmSide.backPoint, polylots.defaults(3))
		frmSide.polylots = polylots
		Call frmSide.showform()
		Call writeInCoords()
	End Sub
	Public Sub deleteSide2()
		Dim pt1 As clsPolylineLotsPoint0 = currentItem.findSidePt("S2-F")
		If pt1 IsNot Nothing Then
			pt1.sideText = ""
			pt1.locationSetting = 0
		End If
		pt1 = currentItem.findSidePt("S2-B")
		If pt1 IsNot Nothing Then
			pt1.sideText = ""
			pt1.locationSetting = 0
		End If

		currentItem.side2.Clear()
		Call writeInCoords()
	End Sub
	''' <summary>
	''' Adds a free point at the picked XY with an "R-" number and location code 5, and saves at
	''' once; a cancelled pick adds nothing.
	''' </summary>
	Public Sub addRandom()
		setType(currentItem.polypoints, 1)
		setType(currentItem.onside, 4)
		setType(currentItem.random, 5)
		Dim mess As String
		mess = GETTEXT(-9999, "Select required point")
		Dim PToPick As Point3d
		Dim minoffset As Double = zdat.myDefaults.defaultDub(5.0, 15.0)

		Try
			PToPick = clsACW.GetPoint(mess)
			Dim newPoint As New clsPolylineLotsPoint0

			newPoint.dataType = polyLotType.random5
			newPoint.pointNo = "R-" & currentItem.getNextPointNo
			newPoint.x = PToPick.X
			newPoint.y = PToPick.Y
			newPoint.pointSource = "Random"
			newPoint.sideText = ""
			newPoint.locationSetting = 5
			currentItem.random.Add(newPoint)
			Call writeInCoords()
			Call polylots.write("")
		Catch ex As System.Exception
			Exit Sub
		End Try
	End Sub
	''' <summary>
	''' Adds a point lying on the lot's boundary. The picked point must have an offset to the lot
	''' alignment; otherwise, or if that check throws, a message is shown and the pick repeats. The
	''' chainage of the foot point is turned back into coordinates at zero offset, so the new point
	''' sits on the side line itself rather than at the click.
	''' </summary>
	Public Sub addOnSide()
		setType(currentItem.polypoints, 1)
		setType(currentItem.onside, 4)
		setType(currentItem.random, 5)
		Dim mess As String
		Dim PToPick As Point3d

		Do
			mess = GETTEXT(-9999, "Select required point on lot side")
			Dim minoffset As Double = zdat.myDefaults.defaultDub(5.0, 15.0)
			Try
				PToPick = clsACW.GetPoint(mess)
				Dim rOffsetNear As Double
				Dim roffset As Double
				Dim roffset2 As Double
				Dim chainageToAdd As Double
				Dim ptZ As Double

				Try
					If Not currentItem.polyalignment.checkOffsetSeg(PToPick.X, PToPick.Y, rOffsetNear, roffset) Then
						Call okMessage("Error. Point is not offset to a side line")
						Continue Do
					End If
				Catch ex As System.Exception
					Dim mess12 As String = "Error. Point is not offset to a side line"
					Call okMessage(mess12)
					Continue Do
				End Try
				'if here then find the point
				If Not currentItem.polyalignment.pointLocation(rOffsetNear, 0, chainageToAdd, roffset2, ptZ) Then
					Call okMessage("Error. Unable to compute co-ordinate on the side")
					Continue Do
				End If
				Dim newPoint As New clsPolylineLotsPoint0

				' The type set here is random5, but writeInCoords resets every onside point to
				' type 4 when it rebuilds the grid.
				newPoint.dataType = polyLotType.random5
				newPoint.pointNo = "O-" & currentItem.getNextPointNo
				newPoint.x = chainageToAdd
				newPoint.y = roffset2
				newPoint.pointSource = "OnSide"
				newPoint.locationSetting = 6
				newPoint.sideText = ""
				currentItem.onside.Add(newPoint)

				Call writeInCoords()
				Call polylots.write("")
			Catch ex As System.Exception
				Exit Sub
			End Try
			Exit Do
		Loop

	End Sub
	''' <summary>
	''' Shows or hides the controls that need a current lot.
	''' </summary>
	Public Sub turnOnButtons(isvis As Boolean)
		form.cmdAddOnside.Visible = isvis
		form.cmdAddRandom.Visible = isvis
		form.cmdAddSide1.Visible = isvis
		form.cmdAddSide2.Visible = isvis
		form.cmdDeleteSide1.Visible = isvis
		form.cmdDeleteSide2.Visible = isvis
		form.cmdDeleteLot.Visible = isvis
		form.GroupBox1.Visible = isvis
	End Sub
	''' <summary>
	''' Saves the previous lot before switching. Text that does not resolve to a lot puts back the
	''' previous lot's entry, or refills the combo when there was none, and hides the lot buttons;
	''' currentItem then stays unchanged.
	''' </summary>
	Public Sub cboCurrentItem_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs)
		If currentItem IsNot Nothing Then
			Call readform()
			Call polylots.write("")
		End If
		Dim savedName As String = currentCombo.readText(form.cboCurrentItem.Text)
		Dim pl = polylots.findalot(savedName)
		If pl Is Nothing Then
			If currentItem IsNot Nothing Then
				Call currentCombo.writeText(form.cboCurrentItem, currentItem.guid)
			Else
				Call polylots.fillcombo(form.cboCurrentItem)
			End If
			Call turnOnButtons(False)
			Exit Sub
		End If
		Call turnOnButtons(True)
		currentItem = pl
		Call writeInCoords()
	End Sub
	''' <summary>
	''' Copies every dialog setting into the site. Combo values go through readText, so the stored
	''' values are the option keys rather than the displayed text.
	''' </summary>
	Public Sub readform()
		With polylots
			.txtdTextHeight = myUVal(form.txtdTextHeight.Text)
			.cboLayerName = form.cboLayerName.Text
			.cboTextStyle = form.cboTextStyle.Text
			.cboSurface1 = surfaceCombo.readText(form.cboSurface1)
			.cboSurface2 = surfaceCombo.readText(form.cboSurface2)
			.cboalignment = alignCombo.readText(form.cboALignment)
			.cboPolylinePointsLabelStyle = polyLinePointsLabelStyles.readText(form.cboPolylinePointsLabelStyle)

			.maxOffset = myUVal(form.txtdMaxOffset.Text)
			.chkAutoZoom = readCheckBox01(form.chkAutoZoom)
			.zoomWindow = myUVal(form.txtDWindowSize.Text)

			.txtDistToSwale = myUVal(form.txtDistToSwale.Text)
			.txtDistToBuild = myUVal(form.txtDistToBuild.Text)
		End With
	End Sub
	''' <summary>
	''' Reverse of readform, with numbers formatted to three decimals. It also rebuilds the defaults
	''' grid after setDefaultLabels: column 0 holds the label and column 1 the relation text.
	''' </summary>
	Public Sub writetoform()
		With polylots
			form.txtdTextHeight.Text = Trim(myutilities.fPbFormat(.txtdTextHeight, 10, 3))
			form.cboLayerName.Text = .cboLayerName
			form.cboTextStyle.Text = .cboTextStyle
			surfaceCombo.writeText(form.cboSurface1, .cboSurface1)
			surfaceCombo.writeText(form.cboSurface2, .cboSurface2)
			alignCombo.writeText(form.cboALignment, .cboalignment)
			polyLinePointsLabelStyles.writeText(form.cboPolylinePointsLabelStyle, .cboPolylinePointsLabelStyle)

			form.txtdMaxOffset.Text = Trim(myutilities.fPbFormat(.maxOffset, 10, 3))
			form.txtDWindowSize.Text = Trim(myutilities.fPbFormat(.zoomWindow, 10, 3))
			SetCheckBox01(.chkAutoZoom, form.chkAutoZoom)
			form.txtDistToSwale.Text = Trim(myutilities.fPbFormat(.txtDistToSwale, 10, 3))
			form.txtDistToBuild.Text = Trim(myutilities.fPbFormat(.txtDistToBuild, 10, 3))

			form.flexDefaults.Rows.Clear()
			Dim counter = -1
			.setDefaultLabels()
			For Each item In .defaults
				counter = counter + 1
				addrowtoflexIfNeeded(counter, form.flexDefaults)
				form.flexDefaults.Rows(counter).Cells(0).Value = item.defaultDisplayText
				form.flexDefaults.Rows(counter).Cells(1).Value = item.formString
			Next
		End With
	End Sub
	''' <summary>
	''' Rebuilds the coordinate grid from the current lot, unless the last click was on the defaults
	''' grid; in that case only the defaults are redrawn, and the flag is cleared.
	''' </summary>
	Public Sub writeInCoords()
		If writeToDefaults Then
			Call writetoform()
			writeToDefaults = False
			Exit Sub
		End If
		Dim counter As Integer = -1
		form.gridCoords.Rows.Clear()
		' Types are reset from list membership (1 polyline, 2 side 1, 3 side 2, 4 on side, 5
		' random) before the lists are written.
		setType(currentItem.polypoints, 1)
		setType(currentItem.side1, 2)
		setType(currentItem.side2, 3)
		setType(currentItem.onside, 4)
		setType(currentItem.random, 5)
		Call addlinestogrid(counter, currentItem.polypoints, "Polyline")
		Call addlinestogrid(counter, currentItem.side1, "Side 1")
		Call addlinestogrid(counter, currentItem.side2, "Side 2")
		Call addlinestogrid(counter, currentItem.onside, "On Side")
		Call addlinestogrid(counter, currentItem.random, "Random")
	End Sub
	Public Sub setType(points As List(Of clsPolylineLotsPoint0), setting As Integer)
		For Each item In points
			item.dataType = setting
		Next
	End Sub
	''' <summary>
	''' Writes one heading row in column 2 and then one row per point, sharing counter across calls.
	''' Starting from -1, three polyline points and one random point give the heading in row 0,
	''' points in rows 1 to 3, the Random heading in row 4 and its point in row 5. An empty list
	''' adds no heading.
	''' </summary>
	Public Sub addlinestogrid(ByRef counter As Integer, points As List(Of clsPolylineLotsPoint0), heading As String)
		If points.Count = 0 Then
			Exit Sub
		End If
		counter = counter + 1
		addrowtoflexIfNeeded(counter, form.gridCoords)

		form.gridCoords.Rows(counter).Cells(2).Value = heading

		For Each item In points
			counter = counter + 1
			addrowtoflexIfNeeded(counter, form.gridCoords)
			With form.gridCoords.Rows(counter)
				.Cells(0).Value = item.pointNo
				.Cells(1).Value = item.pointSource & " " & item.sideText
				' Stores the grid row on the point; the zoom and right-click handlers map a
				' clicked row back to its point through this value.
				item.rowNumber = counter
				If item.Relation IsNot Nothing Then
					.Cells(2).Value = item.formString
				End If
			End With

		Next
	End Sub
End Class

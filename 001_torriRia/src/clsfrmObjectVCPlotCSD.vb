' Runs a dialog that lists the drawing's roads in a grid. In it the user can switch plotting on or
' off for each road, pick styles, and zoom to or pick roads in the CAD editor before committing
' the settings. showForm first brings the stored grid rows into line with the drawing's roads,
' then builds the form, fills the combos, writes the data and attaches the handlers. Grid rows
' store road GUIDs but the grid shows user names, so GUIDs are converted to names around every
' grid write and back to GUIDs after every read. The itemChanged flag, set by edit handlers,
' decides whether exitForm validates and returns OK or returns Cancel. Option Compare Text makes
' string comparisons in the file ignore case.
Option Compare Text
Imports System.Drawing
Imports System.Windows.Forms
Imports Bricscad.ApplicationServices
Imports Bricscad.EditorInput
Imports Teigha.DatabaseServices
Imports Teigha.Geometry

''' <summary>
''' Implements IFormDataEntry, so a caller sets the drawing and data object through the setter
''' properties, shows the dialog, then reads formResult.
''' </summary>
Public Class clsfrmObjectVCPlotCSD
    Implements IFormDataEntry
    ''' <summary>
    ''' A new instance is created on each showForm call, so members that touch the dialog need
    ''' showForm to have run first.
    ''' </summary>
    Dim form As frmObjectVCPlotCSD
    Public currentDrawing As clsALLData
    ''' <summary>
    ''' formVar holds the plain control values and gridVar holds one DATfrmObjectVCPlotCSDFLEX per
    ''' road row; setObjPlan replaces the whole object.
    ''' </summary>
    Public dataClass As New DATfrmObjectVCPlotCSD
    ''' <summary>
    ''' Maps upper-cased control names to the form's controls and is filled by getcontrollist in
    ''' setUpForm; lookups elsewhere apply UCase to the name first.
    ''' </summary>
    Public controldict As Dictionary(Of String, Control)
    ''' <summary>
    ''' controldict must be filled before fillcombos and writetoform look controls up, and the
    ''' handlers are attached last so that writing the initial values does not count as an edit.
    ''' </summary>
    Public Sub setUpForm() Implements IFormDataEntry.setUpForm
        form.Text = form.Text & " " & currentDrawing.drawingName
        getcontrollist(controldict, form)

        fillcombos()
        writetoform()
        ' The first control's colours and the first combo's font become the baseline look that
        ' highlightForm restores.
        defaultBack = form.Controls.Item(0).BackColor
        defaultFore = form.Controls.Item(0).ForeColor
        For Each kvp As KeyValuePair(Of String, Control) In controldict
            If TypeOf (kvp.Value) Is ComboBox Then
                comboFont = kvp.Value.Font
                Exit For
            End If
        Next

        addhandlers()
    End Sub

    Dim defaultBack, defaultFore As Color
    Dim comboFont As Font
    ''' <summary>
    ''' Resets every control to the baseline look, then marks each reported change whose control is
    ''' known: entries with combo value 0 get a pale yellow background, and combo-backed entries get
    ''' a flat, bold style instead.
    ''' </summary>
    Public Sub highlightForm(changes As List(Of clsDataChecker)) Implements IFormDataEntry.highlightForm
        Dim testS As String
        'reset back colors
        For Each kvp As KeyValuePair(Of String, Control) In controldict
            kvp.Value.BackColor = defaultBack
            kvp.Value.ForeColor = defaultFore
            If TypeOf (kvp.Value) Is ComboBox Then
                Dim box As ComboBox = kvp.Value
                box.FlatStyle = FlatStyle.Standard
                box.Font = comboFont
            End If
        Next
        For Each dataCheckERIDENT As clsDataChecker In changes
            testS = UCase(dataCheckERIDENT.controlName)
            If controldict.ContainsKey(testS) Then
                If CInt(dataCheckERIDENT.combo) = 0 Then
                    controldict(testS).BackColor = Color.LemonChiffon
                Else
                    Dim box As ComboBox = controldict(testS)
                    box.FlatStyle = FlatStyle.Flat
                    box.Font = New Font(comboFont, FontStyle.Bold)
                End If
            End If
        Next
    End Sub

    Public Sub New()
    End Sub


    ''' <summary>
    ''' fixRoadList runs before the form is built, so gridVar already matches the drawing when
    ''' writetoform fills the grid; ShowDialog blocks until a DialogResult is set.
    ''' </summary>
    Public Sub showForm()
        fixRoadList()
        form = New frmObjectVCPlotCSD
        setUpForm()
        form.ShowDialog()

    End Sub
    ''' <summary>
    ''' Set by the edit handlers; exitForm validates and returns OK only when this is True.
    ''' </summary>
    Dim itemChanged As Boolean = False
    ''' <summary>
    ''' Lets cellenter ignore the first CellEnter after the form opens, so opening the dialog does
    ''' not auto-zoom.
    ''' </summary>
    Private firstTime As Boolean = True

    ''' <summary>
    ''' Every formVar entry of combo type fills its control from the drawing's combo dictionary,
    ''' using the entry's combo number as the list key.
    ''' </summary>
    Public Sub fillcombos()
        Dim currentBox As ComboBox
        For Each singleentry As clsDataStorage In dataClass.formVar
            If singleentry.controltype = controltype.combo Then
                currentBox = controldict(UCase(singleentry.controlName))
                currentDrawing.comboDict.fillcombo(currentBox, CInt(singleentry.combo))
            End If
        Next
        ' Fixed road types that roadOn and roadOff compare against grid column 2.
        With form.cboSelection.Items
            .Clear()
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

    ''' <summary>
    ''' A throwaway row object supplies the column definitions, and each flex-combo entry's
    ''' controlName must match a grid column name.
    ''' </summary>
    Public Sub fillFlexCombos()
        Dim testGrid As New DATfrmObjectVCPlotCSDFLEX
        For Each singleentry As clsDataStorage In testGrid.formVar
            If singleentry.controltype = controltype.flexCombo Then
                Dim CurrentFLEXCombo As DataGridViewComboBoxColumn = form.DataGridView1.Columns.Item(singleentry.controlName)
                currentDrawing.comboDict.fillcombo(CurrentFLEXCombo, CInt(singleentry.combo))
            End If
        Next
    End Sub


    Public Sub readfromform()
        genericreadfromformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)
        'read from flex
        readfromflex()
    End Sub

    ''' <summary>
    ''' Rebuilds gridVar from scratch. It makes one new row object per grid row, lets
    ''' genericReadFromFlexDICT fill them, drops the removeNum trailing entries, then turns design
    ''' strings from names back into GUIDs.
    ''' </summary>
    Public Sub readfromflex()
        Dim thisObjPlanEntry As DATfrmObjectVCPlotCSD = dataClass
        Dim flexWriterList As New List(Of IFlexWriter)
        thisObjPlanEntry.gridVar.Clear()

        For i = 0 To form.DataGridView1.Rows.Count - 1
            Dim testGrid As New DATfrmObjectVCPlotCSDFLEX
            thisObjPlanEntry.gridVar.Add(testGrid)
            flexWriterList.Add(testGrid)
        Next
        ' idCol and rowNum are passed to genericReadFromFlexDICT, and idCol then goes to removeNum
        ' to decide how many trailing entries to discard.
        Dim idCol As Integer = -9999
        Dim rowNum As Integer = 1
        genericReadFromFlexDICT(form.DataGridView1, currentDrawing.comboDict, flexWriterList, idCol, rowNum)


        Dim removeNum As Integer = modStandardRoutines.removeNum(thisObjPlanEntry.gridVar.Count, idCol)
        thisObjPlanEntry.gridVar.RemoveRange(thisObjPlanEntry.gridVar.Count - removeNum, removeNum)
        NamesToGUID()
    End Sub

    ''' <summary>
    ''' The value is stored in a field of type DATfrmObjectVCPlotCSD, so it must be that type at run
    ''' time.
    ''' </summary>
    Public Property setObjPlan As ITreeViewData Implements IFormDataEntry.setObjPlan
        Get
            Return dataClass
        End Get
        Set(value As ITreeViewData)
            dataClass = value
        End Set
    End Property

    ''' <summary>
    ''' Serves both the showForm and showFormSET interface members.
    ''' </summary>
    Public Sub showFormSET() Implements IFormDataEntry.showForm, IFormDataEntry.showFormSET
        showForm()
    End Sub

    Private Sub readFromFormSET() Implements IFormDataEntry.readFromForm
        readfromform()
    End Sub

    ''' <summary>
    ''' True only when exitForm has set OK; every other DialogResult gives False.
    ''' </summary>
    Public Function formResult() As Boolean Implements IFormDataEntry.formResult
        If form.DialogResult = DialogResult.OK Then Return True Else Return False
    End Function

    Public WriteOnly Property currentDWGSET As clsALLData Implements IFormDataEntry.currentDWGSET
        Set(value As clsALLData)
            currentDrawing = value
        End Set

    End Property

    Public WriteOnly Property currentRoadSet As clsDummyRoad Implements IFormDataEntry.currentRoadSET
        Set(value As clsDummyRoad)
        End Set

    End Property

    Public WriteOnly Property dataClassSET As IPlotBandLocation Implements IFormDataEntry.dataClassSET
        Set(value As IPlotBandLocation)
        End Set
    End Property

    ''' <summary>
    ''' Two passes keep gridVar in step with the drawing. First, each road that is not
    ''' alignment-only gets a row keyed by its GUID: new rows start with only the GUID and road
    ''' type, and existing rows only have their road type refreshed. Second, rows whose GUID no
    ''' longer finds a road are dropped.
    ''' </summary>
    Public Sub fixRoadList()
        'add or update
        For Each kvp In currentDrawing.roads
            If kvp.Value.isOnlyAlignment Then Continue For
            Dim foundEntry As DATfrmObjectVCPlotCSDFLEX = dataClass.findENtry(kvp.Value.name.guid)
            If IsNothing(foundEntry) Then
                foundEntry = New DATfrmObjectVCPlotCSDFLEX
                foundEntry.txtsDesignString.text = kvp.Value.name.guid

                foundEntry.txtsRoadType.text = kvp.Value.roadType
                dataClass.gridVar.Add(foundEntry)
            Else
                foundEntry.txtsRoadType.text = kvp.Value.roadType
            End If
        Next
        'any entries in the gridVar not in the current drawing are removed
        Dim newGridVar As New List(Of DATfrmObjectVCPlotCSDFLEX)
        ' The survivors are collected into a new list, so nothing is removed from gridVar while it
        ' is being enumerated.
        Dim testItram As clsDummyRoad
        For Each dataVar As DATfrmObjectVCPlotCSDFLEX In dataClass.gridVar
            testItram = currentDrawing.findRoadByGUID(dataVar.txtsDesignString.text)
            If IsNothing(testItram) Then

            Else
                newGridVar.Add(dataVar)
            End If
        Next
        dataClass.gridVar = newGridVar

    End Sub
    ''' <summary>
    ''' ignoreEvents stays True while the grid is rewritten, so CellEnter does not zoom. Design
    ''' strings become user names only for the duration of genericWriteToFlexDICT and are turned
    ''' back into GUIDs afterwards, which keeps gridVar keyed by GUID.
    ''' </summary>
    Public Sub writetoform()
        ignoreEvents = True
        'write normal data to form
        genericWriteToformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)

        Dim flexWriterList As New List(Of IFlexWriter)
        For Each singleEntry As DATfrmObjectVCPlotCSDFLEX In dataClass.gridVar
            If singleEntry Is Nothing Then Continue For
            flexWriterList.Add(singleEntry)
        Next
        GUIDTonames()
        genericWriteToFlexDICT(form.DataGridView1, currentDrawing.comboDict, flexWriterList, True)
        NamesToGUID()
        ignoreEvents = False
    End Sub


    ''' <summary>
    ''' Overwrites each row's design string in place with its road's user name, so every GUID must
    ''' find a road; fixRoadList prunes unknown GUIDs before the first call.
    ''' </summary>
    Public Sub GUIDTonames()
        Dim testItram As clsDummyRoad
        For Each dataVar As DATfrmObjectVCPlotCSDFLEX In dataClass.gridVar
            testItram = currentDrawing.findRoadByGUID(dataVar.txtsDesignString.text)
            dataVar.txtsDesignString.text = testItram.name.userName
        Next
    End Sub
    ''' <summary>
    ''' Inverse of GUIDTonames. It looks up each row's name and writes back the GUID, so road names
    ''' must be unique for the round trip to return the same road.
    ''' </summary>
    Public Sub NamesToGUID()
        Dim testItram As clsDummyRoad
        For Each dataVar As DATfrmObjectVCPlotCSDFLEX In dataClass.gridVar
            testItram = currentDrawing.findRoadByName(dataVar.txtsDesignString.text)
            dataVar.txtsDesignString.text = testItram.name.guid
        Next

    End Sub

    ''' <summary>
    ''' Handles both the Exit button and OK. With no edits it cancels. With edits it reads the form
    ''' back; if the description is blank or duplicates another plan's, it shows a message and sets
    ''' no DialogResult, so the dialog stays open for correction.
    ''' </summary>
    Public Sub exitForm()
        If itemChanged Then
            readfromform()
            'check for valid name
            Dim getMess1 As String
            If Trim(dataClass.description) = "" Then
                getMess1 = GETTEXT(-9999, "Error. Label set name is blank")
                okMessage(getMess1)
                Exit Sub
            End If
            'check for duplicate
            If currentDrawing.objectPlanDescriptionIsDuplicate(dataClass) Then
                getMess1 = GETTEXT(-9999, "Error. Label set name is duplicate")
                okMessage(getMess1)
                Exit Sub
            End If

            form.DialogResult = DialogResult.OK
        Else
            form.DialogResult = DialogResult.Cancel
        End If
    End Sub
    ''' <summary>
    ''' Ticks column 0 in each row whose column 2 road type matches the selection text, ignoring
    ''' case and surrounding spaces; for example, selection "kerb " matches type "Kerb".
    ''' </summary>
    Public Sub roadOn()
        somethingChanged()
        Dim sROAD As String
        For i As Integer = 0 To Me.form.DataGridView1.Rows.Count - 1
            sROAD = form.DataGridView1.Rows.Item(i).Cells.Item(2).Value
            If Trim(UCase(sROAD)) = Trim(UCase(form.cboSelection.Text)) Then
                form.DataGridView1.Rows.Item(i).Cells.Item(0).Value = True
            End If
        Next
    End Sub
    ''' <summary>
    ''' Uses the same match as roadOn but clears the tick instead.
    ''' </summary>
    Public Sub roadOff()
        somethingChanged()
        Dim sROAD As String
        For i As Integer = 0 To Me.form.DataGridView1.Rows.Count - 1
            sROAD = form.DataGridView1.Rows.Item(i).Cells.Item(2).Value
            If Trim(UCase(sROAD)) = Trim(UCase(form.cboSelection.Text)) Then
                form.DataGridView1.Rows.Item(i).Cells.Item(0).Value = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Combo TextChanged, grid CellBeginEdit and description edits all mark the data as changed;
    ''' the button handlers route to the methods below.
    ''' </summary>
    Public Sub addhandlers()
        AddHandler form.cmdOK.Click, AddressOf cmdOK_Click
        AddHandler form.CMDeXIT.Click, AddressOf exitForm
        AddHandler form.cmdApply.Click, AddressOf cmdApply_Click
        AddHandler form.cmdZoomPan.Click, AddressOf zoomPan
        AddHandler form.cmdPlotPoints.Click, AddressOf PlotPoints
        AddHandler form.cmdresetedits.Click, AddressOf cmdresetedits
        AddHandler form.cmdEditCboStyle.Click, AddressOf cmdEditcboStyle
        AddHandler form.cmdSelectPt.Click, AddressOf cmdSelectPt
        AddHandler form.cmdZoomPt.Click, AddressOf zoomToCurrentPoint
        'data changed
        For Each kvp As KeyValuePair(Of String, Control) In controldict
            If TypeOf (kvp.Value) Is ComboBox Then
                AddHandler kvp.Value.TextChanged, AddressOf somethingChanged
            End If
        Next
        AddHandler form.DataGridView1.CellBeginEdit, AddressOf somethingChanged
        AddHandler form.txtsDescription.TextChanged, AddressOf somethingChanged


        AddHandler form.DataGridView1.CellEnter, AddressOf cellenter
        AddHandler form.cmdSortData.Click, AddressOf cmdSortData_Click
        AddHandler form.cmdRoadON.Click, AddressOf roadOn
        AddHandler form.cmdRoadOFF.Click, AddressOf roadOff
    End Sub

    ''' <summary>
    ''' Raised around code-driven moves of the current cell so that cellenter does not auto-zoom.
    ''' </summary>
    Private ignoreEvents As Boolean
    ''' <summary>
    ''' Zooms to the row's road when the auto-zoom box is ticked, except on the first call, while
    ''' ignoreEvents is set, or when there is no current cell.
    ''' </summary>
    Private Sub cellenter(sender As Object, e As DataGridViewCellEventArgs)

        If firstTime Then
            firstTime = False
            Exit Sub
        End If
        If ignoreEvents Then Exit Sub
        If IsNothing(form.DataGridView1.CurrentCell) Then
            Exit Sub
        End If
        If form.chkAutoZoom.Checked Then
            zoomToCurrentPoint()
        End If
    End Sub

    Public Sub somethingChanged()
        itemChanged = True
    End Sub

    ''' <summary>
    ''' Marking a change first sends exitForm down the validate-and-OK path even when nothing was
    ''' edited.
    ''' </summary>
    Public Sub cmdOK_Click()
        somethingChanged()
        exitForm()
    End Sub
    ''' <summary>
    ''' Reads the form into dataClass and refreshes the data checker without closing the dialog.
    ''' </summary>
    Public Sub cmdApply_Click()
        readfromform()
        Dim changes As List(Of clsDataChecker) = Nothing

        dataChecker.refresh()
        If Not IsNothing(changes) Then
            highlightForm(changes)
        End If
    End Sub

    ''' <summary>
    ''' Gives control to the editor with a point prompt so the user can wheel-zoom and pan; the
    ''' exception raised on Esc is caught and treated as finishing.
    ''' </summary>
    Public Sub zoomPan()
        Dim acDoc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim acEd As Editor = acDoc.Editor
        Using acEd.StartUserInteraction(clsACW.interactForm(form))
            Try
                getMess1 = GETTEXT(3655, "Use wheel zoom/pan.  Press ESC to finish")
                clsACW.GetPoint(getMess1)
            Catch ex As Exception
                'it's a cancel
            End Try
        End Using
    End Sub


    ''' <summary>
    ''' Reads only the plain controls, not the grid, then draws the plan straight to model space
    ''' with updateFromForm set.
    ''' </summary>
    Public Sub PlotPoints()
        somethingChanged()
        genericreadfromformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)

        Dim opdc As New clsObjectPlanDataCollection
        opdc.drawToModelSpace = True
        opdc.updateFromForm = True
        dataClass.draw(opdc)


        MsgBox("Draw called")
    End Sub
    Public Sub cmdMoveCurrentPt()
    End Sub
    Public Sub cmdAddLabels()
    End Sub

    Public Sub cmdHardDelete()
    End Sub

    Public Sub cmdresetedits()
        somethingChanged()
        MsgBox("reset edits")
    End Sub



    Public Sub cmdDeleteSoftDeleted()
    End Sub

    ''' <summary>
    ''' readfromform saves the current edits first. After the style named in cboStartStyle is
    ''' edited, the label-style list in the combo dictionary is rebuilt and the combos and data are
    ''' written again, so the edits survive the refill.
    ''' </summary>
    Public Sub cmdEditcboStyle()
        readfromform()
        editLabelStyle(comboSpecial.labelStyleRoads28, form.cboStartStyle.Text)
        currentDrawing.addLabelStylesToComboDict(comboSpecial.labelStyleRoads28)
        fillcombos()
        writetoform()
    End Sub


    ''' <summary>
    ''' Picks a point in the drawing and moves the current cell to the row whose alignment passes
    ''' closest to it, measured by the absolute offset from stationOffset. Rows with a blank name,
    ''' or where stationOffset throws, are skipped, and a cancelled pick exits without change.
    ''' </summary>
    Public Sub cmdSelectPt()
        Dim acDoc As Document = Bricscad.ApplicationServices.Application.DocumentManager.MdiActiveDocument
        Dim acEd As Editor = acDoc.Editor
        Dim getPT1 As Point3d
        Using acEd.StartUserInteraction(clsACW.interactForm(form))
            Try
                getMess1 = "Select point to edit"
                getPT1 = clsACW.GetPoint(getMess1)
            Catch
                Exit Sub
            End Try
        End Using
        Dim currentX As Double = getPT1.X
        Dim currentY As Double = getPT1.Y
        Dim VCRow As Integer = -1

        ' Starting at 10^30 lets the first successful offset win; if none succeeds, VCRow stays -1
        ' and the current cell is left alone.
        Dim stMin As Double = 10 ^ 30
        Dim diffVal As Double = 0
        Dim lowX As Double = 0
        Dim ochangeNEW As Double = 0
        Dim j As Integer
        Dim currentAlignmentID As Integer
        For j = 0 To form.DataGridView1.Rows.Count - 1
            If Trim(form.DataGridView1.Rows(j).Cells(1).Value) <> "" Then
                currentAlignmentID = myalign.findAlignment(form.DataGridView1.Rows(j).Cells(1).Value)
                Try
                    myalign.stationOffset(currentAlignmentID, currentX, currentY, diffVal, ochangeNEW, lowX)
                    ' The sign only gives the side of the alignment. For example, offsets -3.2 on
                    ' row 0 and 1.5 on row 1 become 3.2 and 1.5, so row 1 is chosen.
                    ochangeNEW = Math.Abs(ochangeNEW)

                    If ochangeNEW < stMin Then
                        stMin = ochangeNEW
                        VCRow = j
                    End If
                Catch ex As Exception
                End Try
            End If
        Next

        Dim lowerRow As Integer = VCRow

        ' Stops cellenter from auto-zooming while the selection moves.
        ignoreEvents = True
        If lowerRow >= 0 Then
            form.DataGridView1.CurrentCell = form.DataGridView1.Rows(lowerRow).Cells(0)
        End If
        ignoreEvents = False

    End Sub
    ''' <summary>
    ''' Zooms to a window around the current row's road, sized by Val of txtDWindowSize; a negative
    ''' size becomes 0.1 and non-numeric text gives 0. When findZoomRange returns Nothing, no zoom
    ''' happens.
    ''' </summary>
    Public Sub zoomToCurrentPoint()
        If IsNothing(form.DataGridView1.CurrentCell) Then
            Exit Sub
        End If
        Dim selectrowInt As Integer = form.DataGridView1.CurrentCell.RowIndex


        Select Case selectrowInt
            Case Is < 0
                Exit Sub
            Case Else
                Dim ranger As Double = Val(form.txtDWindowSize.Text)
                If ranger < 0 Then ranger = 0.1
                Dim zoomRANGE As clsMaxMinXY
                zoomRANGE = dataClass.findZoomRange(form.DataGridView1.Rows(selectrowInt).Cells(1).Value, ranger)
                If Not IsNothing(zoomRANGE) Then
                    With zoomRANGE
                        clsACW.ZoomWindow(.xMin, .yMin, .xMax, .yMax)
                    End With
                End If
        End Select
        Exit Sub

    End Sub

    ''' <summary>
    ''' Only columns 0 to 5 have comparers, and any other current column is rejected with a message.
    ''' </summary>
    Private Sub cmdSortData_Click(sender As Object, e As EventArgs)
        If IsNothing(form.DataGridView1.CurrentCell) Then
            Exit Sub
        End If
        Dim currentColumnIndex As Integer = form.DataGridView1.CurrentCell.ColumnIndex
        If currentColumnIndex < 0 Or currentColumnIndex > 5 Then
            MsgBox("Error. Please select a sortable column", MsgBoxStyle.OkOnly, "Civil Site Design")
            Exit Sub
        End If
        sortcol(currentColumnIndex)

    End Sub
    ''' <summary>
    ''' Reads edits back first so sorting uses current data, sorts gridVar with the column's
    ''' comparer, rebuilds the rows and per-row combos, rewrites the data, and finally places the
    ''' current cell in row 0 of the sorted column. Each move of the current cell sits inside
    ''' ignoreEvents so auto-zoom does not fire, and inside Try for when the grid has no row 0.
    ''' </summary>
    Public Sub sortcol(columnindex As Integer)
        readfromform()
        Select Case columnindex
            Case 0
                dataClass.gridVar.Sort(New clsRNDSortByChkOnCSD)
            Case 1
                dataClass.gridVar.Sort(New clsRNDSortByRoadNameCSD)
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
        Try
            form.DataGridView1.CurrentCell = form.DataGridView1.Rows(0).Cells(1)
        Catch ex As Exception

        End Try
        ignoreEvents = False
        ignoreEvents = True
        setUpFormCombos()
        writetoform()
        ignoreEvents = True
        Try
            form.DataGridView1.CurrentCell = form.DataGridView1.Rows(0).Cells(columnindex)
        Catch ex As Exception
        End Try
        ignoreEvents = False
    End Sub


    ''' <summary>
    ''' Clears the grid, falling back to clearFlex if Rows.Clear throws. It then gives each row its
    ''' own combo cell in column 5, filled with that road's chainage list. The list is looked up by
    ''' the chainageList11 key joined to the row's design string, which is a GUID at this point.
    ''' </summary>
    Public Sub setUpFormCombos()
        Try
            form.DataGridView1.Rows.Clear()
        Catch ex As Exception
            clearFlex(form.DataGridView1, False)
        End Try
        Dim rowN As Integer = -1
        For Each VCRecord In dataClass.gridVar


            rowN += 1

            addrowtoflexIfNeeded(rowN, form.DataGridView1)

            Dim ROADNAMES As List(Of String) = currentDrawing.comboDict.findcombo(comboSpecial.chainageList11 & VCRecord.txtsDesignString.text).returnDisplayList(True)
            Dim column As New DataGridViewComboBoxCell
            column.Items.AddRange(ROADNAMES.ToArray)
            ignoreEvents = True
            form.DataGridView1.Rows.Item(rowN).Cells.Item(5) = column
        Next
        ignoreEvents = False
    End Sub

End Class

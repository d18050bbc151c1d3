' Runs the sight-distance table dialog, where `editItem` is the table being edited and `Nothing`
' means no table is selected. `showForm` builds the form and `setUpForm` maps its controls by
' name, registers the table names as combo list 18, fills the combos and writes the selected table
' before it attaches the handlers. Switching or adding a table first reads the form back into the
' old `editItem`, then replaces `editItem` and rewrites the form. `ignoreEvents` is raised while
' code sets the selector combo, so its change handler does not fire mid-update.
Option Compare Text

Public Class clsfrmSightDistances
    Dim form As frmSightDistances
    Public currentDrawing As clsALLData
    Public controldict As Dictionary(Of String, Control)
    ''' <summary>
    ''' Baseline colours taken from the first form control after the form is filled; `highlightForm`
    ''' restores every control to them.
    ''' </summary>
    Dim defaultBack As Color
    Dim defaultFore As Color
    Dim comboFont As Font
    ''' <summary>
    ''' While True, `combochanged` returns at once, so programmatic changes to the selector neither
    ''' read the form nor switch tables.
    ''' </summary>
    Dim ignoreEvents As Boolean
    ''' <summary>
    ''' When this is `Nothing`, `writetoform` hides the edit controls and `readfromform` does
    ''' nothing.
    ''' </summary>
    Public editItem As DATfrmSightDistances
    Public Sub showForm()
        form = New frmSightDistances
        currentDrawing = returnCurrentDrawing()
        form.cmdApply.Visible = False
        setUpForm()
        ' `ShowDialog` blocks until a button handler sets `DialogResult`; the form is then
        ' disposed.
        form.ShowDialog()
        form.Dispose()
    End Sub
    Sub setUpForm()
        form.Text = form.Text & " " & currentDrawing.drawingName
        getcontrollist(controldict, form)
        ' List 18 must be registered before `fillcombos`, because `fillSelectCombo` fills the
        ' selector from it.
        createComboEntries()
        fillcombos()
        writetoform()
        defaultBack = form.Controls(0).BackColor
        defaultFore = form.Controls(0).ForeColor
        Dim p1 As KeyValuePair(Of String, Control)
        For Each p1 In controldict
            If TypeOf p1.Value Is ComboBox Then
                ' The first combo font found is kept as the normal font that `highlightForm` puts
                ' back on every combo.
                comboFont = p1.Value.Font
                Exit For
            End If
        Next

        ' Handlers are attached last, so the filling done during setup raises no `combochanged`
        ' calls.
        addhandlers()
    End Sub
    Public Sub createComboEntries()
        Dim args As clsComboOptions = currentDrawing.globals.testfrmSightDistances.createComboEntries
        ' Rebuilds list 18 from the current table names; it is called again after an add or delete
        ' so the selector shows the change.
        currentDrawing.comboDict.addStandardItems(18, args.comboitems)
    End Sub
    Public Sub fillSelectCombo()
        ' Suppresses `combochanged`, which would otherwise read the form into `editItem` and
        ' reload it while the list is being refilled.
        ignoreEvents = True
        currentDrawing.comboDict.fillcombo(form.cboCurrentItem, 18)
        If editItem IsNot Nothing Then
            form.cboCurrentItem.Text = editItem.cboCurrentItem.text
        Else
            form.cboCurrentItem.Text = ""
        End If

        ignoreEvents = False
    End Sub
    Public Sub fillcombos()
        If editItem Is Nothing Then
            fillSelectCombo()
        Else
            fillSelectCombo()
            ignoreEvents = True
            Dim p1 As clsDataStorage
            ' Each combo field of the table, except those flagged `noRead`, is filled from its own
            ' list number.
            For Each p1 In editItem.formVar
                If p1.controltype = controltype.combo Then
                    If p1.noRead = False Then
                        Dim cbo As ComboBox = controldict.Item(UCase(p1.controlName))
                        currentDrawing.comboDict.fillcombo(cbo, p1.combo)
                    End If
                End If
            Next

            ignoreEvents = False
        End If
    End Sub
    Public Sub readfromform()
        If editItem Is Nothing Then Exit Sub
        genericreadfromformDICT(editItem.formVar, controldict, currentDrawing.comboDict)
        ' Form fields are read first, then the grid rows are rebuilt into `gridVar`.
        readfromflex()
    End Sub
    Public Sub readfromflex()
        ' The grid list is rebuilt from scratch, so rows removed in the grid are gone from the
        ' table.
        editItem.gridVar.Clear()
        ' returns an array that links the data to actual column in flex. If -1 the flex column is not being used.
        Dim flexrow As Integer = -1
        Dim data As New datFrmSightDistanceFlex
        ' `match(i)` will hold the index of the field whose `controlProp` equals column i's name,
        ' ignoring case, or -1; for example, if column 1 is named like field 3's `controlProp`,
        ' `match(1)` becomes 3.
        Dim match(data.formVar.Count) As Integer
        Dim flexecolumns As Integer
        flexecolumns = form.flexSpeeds.Columns.Count - 1
        Dim p3 As Integer
        For p3 = 0 To flexecolumns
            match(p3) = -1
        Next

        Dim p1 As Integer
        For p1 = 0 To flexecolumns
            Dim p2 As Integer
            For p2 = 0 To data.formVar.Count - 1
                If form.flexSpeeds.Columns(p1).Name.Equals(data.formVar(p2).controlProp, StringComparison.OrdinalIgnoreCase) Then
                    match(p1) = p2
                    Exit For
                End If
            Next
        Next

        Dim pp As Integer
        For pp = 0 To form.flexSpeeds.Rows.Count - 1
            flexrow = flexrow + 1
            Dim rr As DataGridViewRow = form.flexSpeeds.Rows(flexrow)
            ' Rows whose first cell is blank or empty, such as the grid's new-row placeholder, are
            ' skipped.
            If Trim$(rr.Cells(0).Value) <> "" Then
                data = New datFrmSightDistanceFlex
                editItem.gridVar.Add(data)
                Dim p4 As Integer
                For p4 = 0 To flexecolumns
                    ' Only matched columns are copied; columns with no matching field are ignored.
                    If match(p4) <> -1 Then data.formVar(match(p4)).setTextAndCompute(rr.Cells(p4).Value, 0)
                Next

            End If

            rr = Nothing
        Next

    End Sub
    Sub writetoform()
        If editItem Is Nothing Then
            makeVisible(False)
        Else
            makeVisible(True)
            genericWriteToformDICT(editItem.formVar, controldict, currentDrawing.comboDict)
            Dim flexdata As New List(Of IFlexWriter)
            Dim p1 As datFrmSightDistanceFlex
            ' `Nothing` entries in `gridVar` are left out of the rows written to the grid.
            For Each p1 In editItem.gridVar
                If p1 IsNot Nothing Then flexdata.Add(p1)
            Next

            genericWriteToFlexDICT(form.flexSpeeds, currentDrawing.comboDict, flexdata, False)
        End If
    End Sub
    Public Sub makeVisible(flag As Boolean)
        form.GroupBox1.Visible = flag
        form.Label1.Visible = flag
        form.txtsDescription.Visible = flag
    End Sub
    Sub addhandlers()
        AddHandler form.cmdOK.Click, AddressOf cmdOK_Click
        AddHandler form.cmdCancel.Click, AddressOf cmdCancel_Click
        AddHandler form.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler form.cmdDeleteStyle.Click, AddressOf cmdDelete_Click
        AddHandler form.cboCurrentItem.SelectedIndexChanged, AddressOf combochanged
    End Sub
    Sub combochanged()
        If ignoreEvents Then Exit Sub
        ' Order matters: the previous table keeps its edits before `editItem` is replaced by the
        ' table named in the selector.
        readfromform()
        editItem = currentDrawing.globals.findSighDistance((form.cboCurrentItem.Text))
        writetoform()
    End Sub
    Sub cmdAdd_Click()
        Dim checklist As List(Of String) = returnDrainPitShapeCheckList()
        Dim txt As String = GETTEXT(-9999, "Enter new name for Sight Table")
        Dim errormessage As String = GETTEXT(-9999, "Error. Table name already used.")
        ' The name is checked against the existing table names, and a blank result cancels the
        ' add.
        Dim newName As String = getNewName(checklist, txt, errormessage, "SightTable", True)
        If Trim(newName) = "" Then Exit Sub
        ' Edits to the table being left are kept before the new table replaces it.
        readfromform()
        editItem = New DATfrmSightDistances
        currentDrawing.globals.testfrmSightDistances.add(editItem)
        editItem.cboCurrentItem.text = newName
        editItem.createGUID()
        ' The new table is saved at once, then list 18 is rebuilt so the selector offers its name.
        currentDrawing.globals.save("")
        createComboEntries()
        fillcombos()
        writetoform()
        form.cboCurrentItem.Text = newName
    End Sub
    Public Function returnDrainPitShapeCheckList() As List(Of String)
        Return currentDrawing.globals.testfrmSightDistances.returnSightDistCheckList
    End Function
    Sub cmdDelete_Click()
        ' Deleting does not read the form first, so unsaved edits to the deleted table are
        ' discarded.
        If editItem Is Nothing Then Exit Sub
        Dim txt As String
        txt = GETTEXT(-9999, "Warning.  This will delete ")
        txt = txt & "  " & editItem.cboCurrentItem.text
        txt = txt & vbCrLf & GETTEXT(-9999, "Continue?")
        If yesNoMessage(txt) Then
            currentDrawing.globals.testfrmSightDistances.remove(editItem)
            editItem = Nothing
            makeVisible(False)
            ' The selector is cleared with events suppressed so `combochanged` does not look up a
            ' table that was just removed.
            ignoreEvents = True
            form.cboCurrentItem.Text = ""
            ignoreEvents = False
            createComboEntries()
            fillcombos()
            currentDrawing.globals.save("")
        End If
    End Sub
    Sub cmdOK_Click()
        readfromform()
        ' OK reads the current table back and saves all globals; setting `DialogResult` closes the
        ' modal form.
        currentDrawing.globals.save("")
        form.DialogResult = DialogResult.OK
    End Sub
    Sub cmdCancel_Click()
        ' Cancel neither reads nor saves, but tables added or deleted earlier in the session were
        ' already saved.
        form.DialogResult = DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Resets every mapped control, then marks each reported change: combos become flat and bold,
    ''' other controls get a LemonChiffon background, and names with no mapped control are ignored.
    ''' </summary>
    Public Sub highlightForm(changes As List(Of clsDataChecker))
        Dim p1 As KeyValuePair(Of String, Control)
        Dim key As String
        ' reset back back to normal
        For Each p1 In controldict
            p1.Value.BackColor = defaultBack
            p1.Value.ForeColor = defaultFore
            If TypeOf p1.Value Is ComboBox Then
                Dim cbo As ComboBox = p1.Value
                cbo.FlatStyle = FlatStyle.Standard
                cbo.Font = comboFont
            End If
        Next

        Dim p2 As clsDataChecker
        For Each p2 In changes
            key = UCase(p2.controlName)
            If controldict.ContainsKey(key) Then
                If p2.combo Then
                    Dim cbo As ComboBox = controldict(key)
                    cbo.FlatStyle = FlatStyle.Flat
                    cbo.Font = New Font(comboFont, FontStyle.Bold)
                Else
                    controldict(key).BackColor = Color.LemonChiffon
                End If
            End If
        Next

    End Sub

End Class

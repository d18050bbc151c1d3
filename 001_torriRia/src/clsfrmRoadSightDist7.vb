' Edits a road's speed and superelevation settings in a modal form, copying values between the
' road's stored form data and the controls through generic dictionary-based read and write
' helpers. showForm adds the road by name and finds it, reads its speed table, and restores the
' superelevation file name from a per-road Speed-<name>.txt file. It then builds the
' superelevation tables in mysuper and only after that sets up the controls, since the grid's Max
' Super choices come from those tables. Changing the file rebuilds the tables and rechecks every
' grid row. OK reads the form back, rebuilds the tables, rewrites the speed file and saves the
' road; Cancel writes nothing.
Option Compare Text
Imports System.Windows.Forms
Imports System.IO
Imports csdControls
Imports System.Drawing
Imports bcApp = Bricscad.ApplicationServices.Application
Public Class clsfrmRoadSightDist7
    Public Event editForm()
    Private form As frmRoadSightDist7
    Public currentDrawing As clsALLData
    Public currentRoad As clsDummyRoad
    Public selectedRoadName As String

    Public controldict As Dictionary(Of String, Control)
    Private defaultBack As System.Drawing.Color
    Private defaultFore As System.Drawing.Color
    Private comboFont As Font

    ''' <summary>
    ''' superData holds the lines of the road's speed file; only index 17 is read or replaced here.
    ''' </summary>
    Private superData() As String
    Private mysuper As clsSuper
    Public Sub readInSuper()
        mysuper = New clsSuper
        mysuper.country = country.returnCOuntry
        With currentRoad.testfrmRoadSightDist7
            ' The tables are set up only when a file name is present; with a blank name only the
            ' country is set.
            If Trim(.cboSuperElevationFile.text) <> "" Then mysuper.setUpUSSpeedTables(.cboSuperElevationFile.text)
        End With


    End Sub

    Public Sub showForm()
        form = New frmRoadSightDist7
        currentDrawing = returnCurrentDrawing()
        form.cmdApply.Visible = False

        currentDrawing.addRoad(selectedRoadName)
        currentRoad = currentDrawing.findRoadByName(selectedRoadName)
        currentRoad.name.userName = selectedRoadName

        currentRoad.speedTable.read()
        ' Runs before readInSuper, so the tables are built from the file name that the road's
        ' speed file stores.
        readSuperData()
        readInSuper()

        setUpForm()
        Try

            ' A missing or unreadable icon is ignored and the button keeps its current image.
            form.btnEditSightStyles.Image = Image.FromFile(zdat.filePaths.commonFolder & "Visualisation\Ribbon\StyleEditorSightDistance32x32.png")
        Catch ex As Exception
        End Try

        bcApp.ShowModalDialog(form)
        ' The speed table is read again after the dialog closes, whether OK or Cancel ended it.
        currentRoad.speedTable.read()
    End Sub

    Public Sub readSuperData()
        Dim fileName As String = zdat.filePaths.datafolder & "Speed-" & selectedRoadName & ".txt"
        If PBFileExists(fileName) Then
            superData = File.ReadAllLines(fileName)
            ' The file must have at least 18 lines; index 17 holds the superelevation file name.
            currentRoad.testfrmRoadSightDist7.cboSuperElevationFile.setTextAndCompute(superData(17), 0)
        Else
            ' ReDim(25) gives 26 empty entries, indices 0 to 25, so writeSuperDaTA can still set
            ' index 17 for a road with no file yet.
            ReDim superData(25)

        End If
    End Sub
    Public Sub writeSuperDaTA()
        Dim fileName As String = zdat.filePaths.datafolder & "Speed-" & selectedRoadName & ".txt"
        ' Only index 17 changes; the other lines are written back as they were read.
        superData(17) = form.cboSuperElevationFile.Text
        File.WriteAllLines(fileName, superData)
    End Sub

    Public Sub setUpForm()
        form.Text = form.Text & " " & currentRoad.name.userName

        ' controldict is filled first because fillcombos and writetoform look controls up in it,
        ' keyed by upper-case name.
        Call getcontrollist(controldict, form)
        Call fillcombos()
        Call writetoform()
        ' The default colours come from the first control and the font from the first ComboBox
        ' found; highlightForm restores controls to these.
        defaultBack = form.Controls(0).BackColor
        defaultFore = form.Controls(0).ForeColor

        Dim a As KeyValuePair(Of String, Control)
        For Each a In controldict
            If TypeOf a.Value Is ComboBox Then
                comboFont = a.Value.Font
                Exit For
            End If
        Next

        ' Handlers are attached last, so writetoform setting the combos during setup does not fire
        ' the file-change handler.
        Call addhandlers()

    End Sub
    Public Sub setupSuperFileComboFileOptions()

        Dim namefiles() As String
        LoadDirectoryVBMGD2(zdat.filePaths.commonFolder & "ARD-*.txt", namefiles)
        form.cboSuperElevationFile.Items.Clear()

        Dim i As Integer
        ' Entries are taken from index 1 upward; index 0 is not added.
        For i = 1 To UBound(namefiles)
            form.cboSuperElevationFile.Items.Add(namefiles(i))
        Next
    End Sub
    Public Sub fillcombos()

        Dim fv As clsDataStorage

        For Each fv In currentRoad.testfrmRoadSightDist7.formVar
            If fv.controltype = controltype.combo Then

                Dim cmb As ComboBox = controldict(UCase(fv.controlName))
                currentRoad.parentClass.comboDict.fillcombo(cmb, fv.combo)


            End If
        Next
        fillFlexCombos()
        setupSuperFileComboFileOptions()
    End Sub

    Private Sub cboSuperElevationFile_SelectedIndexChanged(sender As Object, e As EventArgs)

        'on changing the optionzfile we need to look at the value of the max superelevation.  this is read in as part of the cbofile selection below (readfromform()).  but if the current setting is not in the new set or we have not updated maxsuper to contain an allowed value we need to ask the user to look at max super values

        With currentRoad.testfrmRoadSightDist7
            If Trim(form.cboSuperElevationFile.Text) = "" Then Exit Sub
            .cboSuperElevationFile.text = form.cboSuperElevationFile.Text
            ' The grid is read back first so the Max Super check below sees the rows as currently
            ' edited.
            readfromform()
            mysuper.country = country.returnCOuntry
            If Trim(.cboSuperElevationFile.text) <> "" Then mysuper.setUpUSSpeedTables(.cboSuperElevationFile.text)

            ' The Max Super column's choices are refreshed from the new tables before the rows are
            ' checked.
            Call setUpSuperMaxECombo()
            Dim allowedMaxSupers() As String
            mysuper.returnMaxSuper(allowedMaxSupers)
            Dim toggle As Boolean = False
            For Each gridLine As DATfrmRoadSightDist7Flex In .gridVar
                Dim supp As String
                supp = gridLine.maxSuper.text
                ' A row is flagged when its Max Super is blank or not among the new allowed
                ' values; e.g. allowed values 6 and 8 with a row set to 10 raise the warning.
                If Trim(supp) = "" Then
                    toggle = True
                Else
                    If allowedMaxSupers.Contains(supp) = False Then toggle = True
                End If
            Next
            ' Rewriting the form redisplays the rows against the refreshed column list.
            writetoform()
            If toggle Then
                okMessage(GETTEXT(-9999, "Warning.  Changing tables may have affected the Max Super settings.  Please check"))
            End If
        End With


    End Sub
    Public Sub setUpSuperMaxECombo()
        Dim allowedMaxSupers() As String
        mysuper.returnMaxSuper(allowedMaxSupers)
        colComboList(form.flexRoadSpeeds.Columns(1), allowedMaxSupers.ToList)
    End Sub
    Public Sub fillFlexCombos()
        currentDrawing.addSightDistTableToCombo()
        ' A fresh flex item is made only for its formVar, which lists the grid columns and their
        ' combo sources.
        Dim fv As New DATfrmRoadSightDist7Flex
        For Each da As clsDataStorage In fv.formVar
            If da.controltype = controltype.flexCombo Then
                Dim cmbFlex As DataGridViewComboBoxColumn = form.flexRoadSpeeds.Columns(da.controlName)
                currentRoad.parentClass.comboDict.fillcombo(cmbFlex, da.combo)

            End If
        Next
        ' This needs mysuper, which showForm builds through readInSuper before setUpForm reaches
        ' here.
        setUpSuperMaxECombo()
    End Sub

    Public Sub readfromform()

        'note the roadspeeds within the flex know where the super elevation table is stored in the variables file.  ie they know their location in the comboddict
        genericreadfromformDICT(currentRoad.testfrmRoadSightDist7.formVar, controldict, currentDrawing.comboDict)
        readfromflex()

    End Sub
    Public Sub readfromflex()
        Dim testForm As DATfrmRoadSightDist7 = currentRoad.testfrmRoadSightDist7
        ' gridVar is rebuilt from scratch with one new item per grid row, so rows deleted in the
        ' grid also leave the road's data.
        testForm.gridVar.Clear()

        Dim flexWriters As New List(Of IFlexWriter)
        For j As Integer = 0 To form.flexRoadSpeeds.Rows.Count - 1

            Dim flexVar As DATfrmRoadSightDist7Flex = New DATfrmRoadSightDist7Flex
            testForm.gridVar.Add(flexVar)
            flexWriters.Add(flexVar)

        Next
        Dim removedNo As Integer = -9999
        ' The helper may change removedNo; removeNum turns it and the item count into the number
        ' of items cut from the end of gridVar.
        genericReadFromFlexDICT(form.flexRoadSpeeds, currentDrawing.comboDict, flexWriters, removedNo, 0)

        Dim removeno1 As Integer = removeNum(testForm.gridVar.Count, removedNo)

        testForm.gridVar.RemoveRange(testForm.gridVar.Count - removeno1, removeno1)
        testForm.gridVar.Sort()

    End Sub
    Public Sub writetoform()
        genericWriteToformDICT(currentRoad.testfrmRoadSightDist7.formVar, controldict, currentDrawing.comboDict)

        Dim flexList As New List(Of IFlexWriter)
        With currentRoad.testfrmRoadSightDist7
            For Each fvar As DATfrmRoadSightDist7Flex In .gridVar
                If fvar Is Nothing Then Continue For
                flexList.Add(fvar)
            Next
        End With

        genericWriteToFlexDICT(form.flexRoadSpeeds, currentDrawing.comboDict, flexList, False)

        ' Column visibility is reapplied after the grid is refilled.
        chkTwoWay_Click()
    End Sub

    Public Sub addhandlers()
        AddHandler form.cmdOK.Click, AddressOf cmdOK_Click
        AddHandler form.cmdCancel.Click, AddressOf cmdCancel_Click
        AddHandler form.chkTwoWay.Click, AddressOf chkTwoWay_Click
        AddHandler form.cboSuperElevationFile.SelectedIndexChanged, AddressOf cboSuperElevationFile_SelectedIndexChanged
        AddHandler form.btnEditSightStyles.Click, AddressOf cmdEditSightStyles_Click
        AddHandler form.btnEditSuperelevation.Click, AddressOf cmdEditSuper_Click
    End Sub
    Public Sub cmdEditSuper_Click()
        'e:\pbpremium\datafiles\super\ard-arrb classC.txt
        Try
            ' Opens the chosen file from the common folder with the system's default program; any
            ' failure is ignored.
            Process.Start(zdat.filePaths.commonFolder & form.cboSuperElevationFile.Text)
        Catch ex As Exception

        End Try
    End Sub
    Public Sub cmdSightDistTable_Click()
        Dim st As New clsfrmSightDistances
        st.currentDrawing = currentDrawing
        st.showForm()
        ' Grid combos are refilled so that tables added in that form become selectable.
        fillFlexCombos()
    End Sub

    Public Sub chkTwoWay_Click()
        With form.flexRoadSpeeds
            If form.chkTwoWay.Checked Then
                ' Columns from index 6 onward are shown only when Two Way is ticked.
                For i As Integer = 6 To .Columns.Count - 1
                    .Columns(i).Visible = True
                Next
            Else
                For i As Integer = 6 To .Columns.Count - 1
                    .Columns(i).Visible = False
                Next
            End If
            ' The GUID column stays hidden in both cases.
            .Columns("GUID").Visible = False
        End With
    End Sub
    Public Sub cmdEditSightStyles_Click()
        ' DoEvents before and after lets pending window messages run around the listeners of
        ' editForm.
        Application.DoEvents()
        RaiseEvent editForm()
        Application.DoEvents()
    End Sub

    Public Sub cmdOK_Click()
        Call readfromform()
        ' The tables are rebuilt from the stored file name before the speed file and the road are
        ' written.
        If Trim(currentRoad.testfrmRoadSightDist7.cboSuperElevationFile.text) <> "" Then mysuper.setUpUSSpeedTables(currentRoad.testfrmRoadSightDist7.cboSuperElevationFile.text)
        writeSuperDaTA()

        currentRoad.save("")
        ' Setting DialogResult closes the modal dialog and returns control to showForm.
        form.DialogResult = DialogResult.OK

    End Sub


    Public Sub cmdCancel_Click()
        ' Closes without reading the form, so no edits are kept.
        form.DialogResult = DialogResult.Cancel

    End Sub
    Public Sub highlightForm(changes As List(Of clsDataChecker))
        Dim model As String
        Dim a As KeyValuePair(Of String, Control)
        For Each a In controldict
            ' Every control is first reset to the defaults saved in setUpForm, so only the current
            ' changes stay marked.
            a.Value.BackColor = defaultBack
            a.Value.ForeColor = defaultFore
            If TypeOf (a.Value) Is ComboBox Then
                Dim mybox As ComboBox = a.Value
                mybox.FlatStyle = FlatStyle.Standard
                mybox.Font = comboFont
            End If
        Next

        For Each ch As clsDataChecker In changes
            model = UCase(ch.controlName)
            ' Changed names with no matching control are skipped; combos are marked flat and bold,
            ' and other controls get a pale yellow back colour.
            If controldict.ContainsKey(model) Then
                If ch.combo Then
                    With CType(controldict(model), System.Windows.Forms.ComboBox)
                        .FlatStyle = FlatStyle.Flat
                        .Font = New Font(comboFont, FontStyle.Bold)
                    End With
                Else
                    controldict(model).BackColor = System.Drawing.Color.LemonChiffon
                End If
            End If
        Next
    End Sub


End Class

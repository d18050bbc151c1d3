' Edits the upstream profile chainage settings held in `currentRoad.testfrmUSProfileChainage`
' through a modal dialog. `showForm` registers road names and this road's chainage lists in the
' combo dictionary, then `setUpForm` maps controls, fills combos and writes the stored values
' before attaching handlers. The edit buttons open sub-editors for chainage lists or label styles,
' then refill only that combo and put its previous text back. OK reads the controls into the
' stored fields and sets `OKPressed`, which is how callers learn the outcome.
Imports Bricscad.ApplicationServices.Application

Public Class clsfrmUSProfileChainage
    Dim form As frmUSProfileChainage
    Public currentDrawing As clsALLData
    Public currentRoad As clsDummyRoad
    Public controldict As Dictionary(Of String, Control)
    Dim defaultBack As Color
    Dim defaultFore As Color
    Dim comboFont As Font
    Dim comboBoldFont As Font
    ''' <summary>
    ''' Set True only by OK and False by Cancel; callers read it after `showForm` returns.
    ''' </summary>
    Public OKPressed As Boolean
    Public Function showForm() As Boolean
        ' Road names must be in the combo dictionary before any combo is filled.
        currentDrawing.addRoadsToComboDict()
        form = New frmUSProfileChainage
        form.cmdApply.Visible = False
        setUpForm()
        ShowModalDialog(form)
    End Function
    Sub setUpForm()
        form.Text = form.Text & " " & currentRoad.name.userName & " " & currentDrawing.drawingName
        getcontrollist(controldict, form)
        ' Registers this road's chainage lists so the chainage combo can be filled in
        ' `fillcombos`.
        currentDrawing.addChainageListToCombo(currentRoad.name.userName, True)
        fillcombos()
        writetoform()
        defaultBack = form.Controls(0).BackColor
        defaultFore = form.Controls(0).ForeColor
        Dim p1 As KeyValuePair(Of String, Control)
        For Each p1 In controldict
            If TypeOf p1.Value Is ComboBox Then
                comboFont = p1.Value.Font
                Exit For
            End If
        Next

        addhandlers()
    End Sub
    Sub fillcombos()
        Dim p1 As clsDataStorage
        For Each p1 In currentRoad.testfrmUSProfileChainage.formVar
            If p1.controltype = controltype.combo Then
                If controldict.ContainsKey(UCase(p1.controlName)) Then
                    Dim cbo As ComboBox = controldict.Item(UCase(p1.controlName))
                    ' The chainage-list key is the list number joined to the road name, matching
                    ' the key built in `cmdEditChainageLists_Click` with the literal 11; for a
                    ' road named A that key is "11A".
                    If p1.combo = comboSpecial.chainageList11 Then
                        currentDrawing.comboDict.fillcombo(cbo, p1.combo & currentRoad.name.userName)
                    Else
                        ' Every other combo is filled from the road's parent dictionary, not the
                        ' drawing's.
                        currentRoad.parentClass.comboDict.fillcombo(cbo, p1.combo)
                    End If
                End If
            End If
        Next
    End Sub
    Public Sub readfromform()
        genericreadfromformDICT(currentRoad.testfrmUSProfileChainage.formVar, controldict, currentDrawing.comboDict)
    End Sub

    Public Sub writetoform()
        genericWriteToformDICT(currentRoad.testfrmUSProfileChainage.formVar, controldict, currentDrawing.comboDict)
    End Sub
    Sub addhandlers()
        AddHandler form.cmdOK.Click, AddressOf cmdOK_Click
        AddHandler form.cmdCancel.Click, AddressOf cmdCancel_Click
        AddHandler form.cmdEditLabelStyle.Click, AddressOf cmdEditLabelStyle_Click
        AddHandler form.cmdEditHeadingLabelStyle.Click, AddressOf cmdEditHeadingLabelStyle_Click
        AddHandler form.cmdEditChainageLists.Click, AddressOf cmdEditChainageLists_Click
    End Sub
    Sub cmdEditChainageLists_Click()
        ' Opens the chainage list editor, keyed by road name and list name joined with "|".
        roadBridge.getOldPipeData("CHAINAGELIST", currentRoad.name.userName & "|" & form.cboChainageList.Text)
        Dim oldtext As String = form.cboChainageList.Text
        ' The lists are re-registered and the combo refilled, because the editor may have added or
        ' removed lists.
        currentDrawing.addChainageListToCombo(currentRoad.name.userName, True)
        ' assume that the chainage list name has not changed....
        currentDrawing.comboDict.fillcombo(form.cboChainageList, 11 & currentRoad.name.userName)
        form.cboChainageList.Text = oldtext
    End Sub
    Sub cmdEditHeadingLabelStyle_Click()
        Dim x As New frmPlotItemEditList
        x.plottingtype = clsALLData.labelStyleTextID(comboSpecial.labelStyleHeadings27)
        x.specifiedStyle = form.cboLabelStyleHeading.Text
        ' The plot item list is created and loaded on first use only, then shared by both label
        ' style editors.
        If zdat.localPlotItems Is Nothing Then
            zdat.localPlotItems = New clsPlotTextItem3(False)
            zdat.localPlotItems.loadfiles()
        End If
        x.editplotlist = zdat.localPlotItems
        ShowModalDialog(x)
        ' The text is taken after the editor closes and restored after the refill replaces the
        ' combo's items.
        Dim oldtext As String = form.cboLabelStyleHeading.Text
        currentDrawing.addlabelsHeadingToCombo()
        currentDrawing.comboDict.fillcombo(form.cboLabelStyleHeading, 27)
        form.cboLabelStyleHeading.Text = oldtext
    End Sub
    Sub cmdEditLabelStyle_Click()
        Dim x As New frmPlotItemEditList
        x.plottingtype = clsALLData.labelStyleTextID(comboSpecial.labelStyleRoads28)
        x.specifiedStyle = form.cboLabelStyle.Text
        If zdat.localPlotItems Is Nothing Then
            zdat.localPlotItems = New clsPlotTextItem3(False)
            zdat.localPlotItems.loadfiles()
        End If
        x.editplotlist = zdat.localPlotItems
        ShowModalDialog(x)
        Dim oldtext As String = form.cboLabelStyle.Text
        currentDrawing.addLabelChainageToCombo()
        ' Chainage label styles use list 14; the heading editor above uses list 27.
        currentDrawing.comboDict.fillcombo(form.cboLabelStyle, 14)
        form.cboLabelStyle.Text = oldtext
    End Sub

    Sub cmdOK_Click()
        readfromform()
        OKPressed = True
        form.DialogResult = DialogResult.OK
    End Sub
    Sub cmdCancel_Click()
        OKPressed = False
        form.DialogResult = DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Same reset-then-mark scheme as the other dialogs, but the bold combo font is built once and
    ''' reused.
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
                    If comboBoldFont Is Nothing Then comboBoldFont = New Font(comboFont, FontStyle.Bold)
                    cbo.Font = comboBoldFont
                Else
                    controldict(key).BackColor = Color.LemonChiffon
                End If
            End If
        Next

    End Sub
End Class

Option Compare Text

Imports torriRia.modUtilStandard
Imports System.Windows.Forms.Control

Public Class clsfrmobjectAlignAnnoCSD
    Implements IFormDataEntry

    Private form As frmobjectAlignAnnoCSD
    Public currentDrawing As clsALLData
    Public currentRoad As clsDummyRoad

    Public testfrmobjectAlignAnnoCSD As DATfrmobjectAlignAnnoCSD = New DATfrmobjectAlignAnnoCSD

    Public WriteOnly Property currentDWGSET As clsALLData Implements IFormDataEntry.currentDWGSET
        Set(value As clsALLData)
            currentDrawing = value
        End Set
    End Property

    Public WriteOnly Property currentRoadSet As clsDummyRoad Implements IFormDataEntry.currentRoadSet
        Set(value As clsDummyRoad)
            currentRoad = value
        End Set
    End Property

    Public WriteOnly Property dataClassSET As IPlotBandLocation Implements IFormDataEntry.dataClassSET
        Set(value As IPlotBandLocation)
            testfrmobjectAlignAnnoCSD = CType(value, DATfrmobjectAlignAnnoCSD)
        End Set
    End Property

    Public Property setObjPlan As ITreeViewData Implements IFormDataEntry.setObjPlan
        Get
            Return testfrmobjectAlignAnnoCSD
        End Get
        Set(value As ITreeViewData)
            testfrmobjectAlignAnnoCSD = value

        End Set
    End Property

    ''' <summary>
    ''' generates controllist
    ''' </summary>
    Public controldict As Dictionary(Of String, Control)



    Sub showForm() Implements IFormDataEntry.showForm

        form = New frmobjectAlignAnnoCSD()
        Call setUpForm()
        form.ShowDialog()

    End Sub

    Sub setUpForm() Implements IFormDataEntry.setUpForm

        'change the title 
        form.Text = form.Text & " " & currentDrawing.drawingName
        'get list of controls
        getcontrollist(controldict, form)

        ' The lists are filled before the stored values are written into the controls.
        fillcombos()
        writetoform()

        'get the default colours
        defaultBack = form.Controls(0).BackColor
        defaultFore = form.Controls(0).ForeColor

        'get the font used
        For Each ent In controldict
            If TypeOf ent.Value Is ComboBox Then
                ' This is taken from the first ComboBox found. If there is none, it stays Nothing,
                ' and a later change with a nonzero combo builds a bold font from it.
                comboFont = ent.Value.Font
                Exit For
            End If
        Next
        'add handlers for button press events
        addhandlers()

    End Sub


    Sub fillcombos()
        For Each item In testfrmobjectAlignAnnoCSD.formVar
            If item.controltype = controltype.combo Then
                Dim cbmo As ComboBox
                ' Dictionary keys are matched exactly and Option Compare Text does not apply to
                ' them, so the name is upper-cased to match the stored key. A missing name throws.
                cbmo = controldict(UCase(item.controlName))

                currentDrawing.comboDict.fillcombo(cbmo, item.combo)
            End If

        Next
        Call fillFlexCombos()
    End Sub
    Sub fillFlexCombos()

        Dim testFlex = New DATfrmobjectAlignAnnoCSDFLEX

        For Each item In testFlex.formVar 'DATfrmobjectAlignAnnoCSDFLEX
            If item.controltype = controltype.flexCombo Then
                Dim cbmo As DataGridViewComboBoxColumn

                cbmo = form.DataGridView1.Columns(item.controlName)

                currentDrawing.comboDict.fillcombo(cbmo, item.combo)
            End If

        Next

    End Sub

    Sub readfromform() Implements IFormDataEntry.readFromForm
        genericreadfromformDICT(testfrmobjectAlignAnnoCSD.formVar, controldict, currentDrawing.comboDict)
        readfromflex()

    End Sub
    Sub readfromflex()

        With testfrmobjectAlignAnnoCSD 'readbac
            ' Each read rebuilds the rows from the grid, so rows deleted in the grid are dropped.
            .gridVar.Clear()

            Dim x As Integer
            x = -1

            Dim tempObj = New DATfrmobjectAlignAnnoCSDFLEX

            'set up a catcher for the column change
            Dim TranslateFColumns(tempObj.formVar.Count) As Integer

            For t = 0 To form.DataGridView1.Columns.Count - 1
                TranslateFColumns(t) = -1
            Next
            'fill the columns bit
            For t = 0 To form.DataGridView1.Columns.Count - 1
                'run through each column
                For q = 0 To tempObj.formVar.Count - 1
                    'runthrough each container name
                    If form.DataGridView1.Columns(t).Name.Equals(tempObj.formVar(q).controlProp, StringComparison.OrdinalIgnoreCase) Then
                        TranslateFColumns(t) = q
                        Exit For
                    End If
                Next
            Next

            For w = 0 To form.DataGridView1.Rows.Count - 1

                x = x + 1

                Dim r = form.DataGridView1.Rows(x)
                'need to be able to trim trailing whitespace
                ' A row is one whose alignment is named: a Select left unticked is empty, not "False".
                If Not Trim(r.Cells(1).Value) = "" Then
                    ' this reads to the end of the flex
                    tempObj = New DATfrmobjectAlignAnnoCSDFLEX
                    ' The row object is added before its cells are set, and the list keeps the
                    ' same object, so the later values appear in gridVar.
                    .gridVar.Add(tempObj)
                    'this reads to each column
                    For t = 0 To form.DataGridView1.Columns.Count - 1
                        ' Grid columns with no matching formVar are ignored.
                        If Not TranslateFColumns(t) = -1 Then
                            ' As genericReadFromFlexDICT reads them (and genericWriteToFlexDICT shows
                            ' them back): a tick as "1" or "0", a list's entry by its stored value
                            ' (a chainage list by its name).
                            Dim data As clsDataStorage = tempObj.formVar(TranslateFColumns(t))
                            Dim comboOption As clsComboOptions = currentDrawing.comboDict.findcombo(CInt(data.combo))
                            If data.controltype = controltype.flexCheck Then
                                data.setTextAndCompute(If(CBool(r.Cells(t).Value), "1", "0"), 0)
                            ElseIf data.controltype = controltype.flexCombo And Not data.combo = comboSpecial.chainageList11 And Not comboOption Is Nothing Then
                                data.setTextAndCompute(comboOption.readText(Trim(CStr(r.Cells(t).Value))), 0)
                            Else
                                data.setTextAndCompute(r.Cells(t).Value, 0)
                            End If
                        End If
                    Next

                End If
                r = Nothing
            Next

        End With
    End Sub


    Sub writetoform()
        genericWriteToformDICT(testfrmobjectAlignAnnoCSD.formVar, controldict, currentDrawing.comboDict)

        Dim cFList As New List(Of IFlexWriter)
        With testfrmobjectAlignAnnoCSD 'writetoform
            For Each item In .gridVar
                ' Empty rows are skipped. Every other row must implement IFlexWriter.
                If Not item Is Nothing Then
                    cFList.Add(DirectCast(item, IFlexWriter))
                End If
            Next
        End With

        genericWriteToFlexDICT(form.DataGridView1, currentDrawing.comboDict, cFList, False)

    End Sub

    Sub addhandlers()
        AddHandler form.cmdOK.Click, AddressOf cmdOK_Click
        AddHandler form.cmdCancel.Click, AddressOf cmdCancel_Click
        AddHandler form.cmdApply.Click, AddressOf cmdApply_Click

    End Sub

    Sub cmdOK_Click()
        Call readfromform()

        ' The item is kept with the drawing's object plan: the Object Plan tree (or CSDPLANOBJECT)
        ' that opened the form writes the drawing on OK, as for the other plan items.

        form.DialogResult = DialogResult.OK
    End Sub
    Sub cmdApply_Click()
        ' The entries are read and the drawing's object plan, which keeps the item, is saved (the
        ' roads' compare holds no plan item). Apply leaves the dialog open.
        Call readfromform()
        currentDrawing.writeCommon("")
        Dim listOfChanges As List(Of clsDataChecker) = Nothing
        dataChecker.refresh()
        If Not listOfChanges Is Nothing Then
            Call highlightForm(listOfChanges)
        End If

    End Sub

    Sub cmdCancel_Click()
        form.DialogResult = DialogResult.Cancel

    End Sub
    Sub highlightForm(ByVal changes As List(Of clsDataChecker)) Implements IFormDataEntry.highlightForm
        Dim tb As String


        ' Every control is reset first, so a field that no longer differs loses its old highlight.
        For Each item In controldict
            item.Value.BackColor = defaultBack
            item.Value.ForeColor = defaultFore
            'standard btn
            If TypeOf item.Value Is ComboBox Then
                With DirectCast(item.Value, ComboBox)
                    .FlatStyle = FlatStyle.Standard
                    .Font = comboFont
                End With
            End If

        Next

        For Each change In changes
            tb = UCase(change.controlName)

            ' Changes whose names are not in the dictionary are skipped.
            If controldict.ContainsKey(tb) Then
                ' A nonzero combo means the control is cast to ComboBox and shown bold. Other
                ' controls get a coloured background.
                If Not change.combo = 0 Then
                    With DirectCast(controldict(tb), ComboBox)
                        .FlatStyle = FlatStyle.Flat
                        .Font = New Font(comboFont, FontStyle.Bold)
                    End With
                Else
                    controldict(tb).BackColor = Color.LemonChiffon
                End If
            End If

        Next

    End Sub
    ''' <summary>
    ''' backcolour 
    ''' </summary>
    Private defaultBack As Color

    ''' <summary>
    ''' forecolor
    ''' </summary>
    Private defaultFore As Color

    ''' <summary>
    ''' font
    ''' </summary>
    Private comboFont As Font


    Sub showFormSET() Implements IFormDataEntry.showFormSET
        Call showForm()
    End Sub


    Function formResult() As Boolean Implements IFormDataEntry.formResult
        ' Any result other than OK, including closing the window, counts as False.
        If form.DialogResult = DialogResult.OK Then
            Return True
        Else
            Return False
        End If

    End Function

End Class

' Drives the structure shape dialog, which adds, deletes and edits the shape definitions held in
' currentDrawing.globals.testfrmDrainPitShape. The selector combo is filled from combo list 10,
' which createComboEntries rebuilds from each definition's GUID and name. editItem is the
' definition currently shown, and the generic read and write helpers move its values between it
' and the controls found by upper-cased name in controldict. Before editItem changes, the form is
' read back into the old item. ignoreEvents is raised whenever code refills or sets the selector,
' so combochanged does not react to those changes.
Option Compare Text
Public Class clsfrmDrainPitShape
    Dim form As frmDrainPitShape
    Public currentDrawing As clsALLData
    Public editItem As DATfrmDrainPitShape
    Public controldict As Dictionary(Of String, System.Windows.Forms.Control)
    Dim defaultBack As Color
    Dim defaultFore As Color
    Dim comboFont As Font
    ''' <summary>
    ''' True while code refills or sets combos, so combochanged returns at once instead of switching
    ''' editItem.
    ''' </summary>
    Dim ignoreEvents As Boolean

    Sub New()
    End Sub

    Sub showForm()
        form = New frmDrainPitShape
        currentDrawing = returnCurrentDrawing()

        ' Apply stays hidden, and its handler does nothing.
        form.cmdApply.Visible = False
        setUpForm()
        form.ShowDialog()
        form.Dispose()
    End Sub

    ''' <summary>
    ''' controldict must be built first, because fillcombos and writetoform look controls up in it.
    ''' The colours of the first form control and the font of the first combo found are captured
    ''' after the form is filled, and highlightForm uses them as reset values.
    ''' </summary>
    Sub setUpForm()
        form.Text = "Structure Shape Definition"
        getcontrollist(controldict, form)
        createComboEntries()
        fillcombos()
        writetoform()
        defaultBack = form.Controls(0).BackColor
        defaultFore = form.Controls(0).ForeColor
        For Each thiscontrol In controldict
            If TypeOf thiscontrol.Value Is System.Windows.Forms.ComboBox Then
                comboFont = thiscontrol.Value.Font
                Exit For
            End If
        Next
        addhandlers()
    End Sub

    ''' <summary>
    ''' Rebuilds list 10 from the current collection, pairing each GUID with its display name. It is
    ''' rerun after every add and delete so the selector matches the collection.
    ''' </summary>
    Sub createComboEntries()
        Dim names As New clsComboOptions
        For Each vstyle In currentDrawing.globals.testfrmDrainPitShape
            names.addTRX2(vstyle.GUID.text, vstyle.cboCurrentItem.text)
        Next
        currentDrawing.comboDict.addStandardItems(10, names.comboitems)
    End Sub

    ''' <summary>
    ''' Keeps the trimmed selector text across the refill, so the shown name survives even though
    ''' the item list is replaced.
    ''' </summary>
    Sub fillSelectCombo()
        Dim holdit As String
        holdit = Trim(form.cboCurrentItem.Text)
        ignoreEvents = True
        currentDrawing.comboDict.fillcombo(form.cboCurrentItem, 10)
        form.cboCurrentItem.Text = holdit
        ignoreEvents = False
    End Sub
    ''' <summary>
    ''' With no item selected, only the selector is filled. Otherwise every combo field not marked
    ''' noRead is filled from the list number held in its combo value, and its control must exist in
    ''' controldict under the upper-cased name or Item throws.
    ''' </summary>
    Sub fillcombos()
        If editItem Is Nothing Then
            fillSelectCombo()
            Exit Sub
        End If
        fillSelectCombo()
        ignoreEvents = True
        For Each entryitem In editItem.formVar
            With entryitem
                Select Case .controltype
                    Case controltype.combo
                        If .noRead = False Then
                            Dim acombo As System.Windows.Forms.ComboBox = controldict.Item(UCase(.controlName))
                            currentDrawing.comboDict.fillcombo(acombo, CInt(.combo))
                        End If
                End Select
            End With
        Next
        ignoreEvents = False
    End Sub

    Sub readfromform()
        If editItem Is Nothing Then Exit Sub
        genericreadfromformDICT(editItem.formVar, controldict, currentDrawing.comboDict)
    End Sub
    Sub writetoform()
        If editItem Is Nothing Then
            form.GroupBox1.Visible = False
            Exit Sub
        End If
        form.GroupBox1.Visible = True
        genericWriteToformDICT(editItem.formVar, controldict, currentDrawing.comboDict)
    End Sub

    Sub addhandlers()
        AddHandler form.cmdOK.Click, AddressOf cmdOK_Click
        AddHandler form.cmdCancel.Click, AddressOf cmdCancel_Click
        AddHandler form.cmdApply.Click, AddressOf cmdApply_Click
        AddHandler form.cmdAdd.Click, AddressOf cmdAdd_Click
        AddHandler form.cmdDeleteStyle.Click, AddressOf cmdDelete_Click
        AddHandler form.cboCurrentItem.SelectedIndexChanged, AddressOf combochanged
    End Sub

    ''' <summary>
    ''' The order matters. Pending edits are stored into the old editItem before it is replaced by
    ''' the definition named in the selector, and then the new one is written to the form; if no
    ''' item results, the group box is hidden.
    ''' </summary>
    Sub combochanged()
        If ignoreEvents Then Exit Sub
        readfromform()
        editItem = currentDrawing.globals.findPitShape(form.cboCurrentItem.Text)
        writetoform()
    End Sub
    ''' <summary>
    ''' Asks for a name that is not already in returnCheckList, and a blank answer cancels. The
    ''' current edits are read into the old item first. The new definition is then added, named,
    ''' given a GUID and saved, the combo lists are rebuilt, and the selector is set to the new name
    ''' without firing combochanged.
    ''' </summary>
    Sub cmdAdd_Click()
        Dim namelist As List(Of String) = returnCheckList()
        Dim message1 As String
        Dim message2 As String
        Dim twhat As String
        message1 = GETTEXT(-9999, "Enter new name for Structure shape")
        message2 = GETTEXT(-9999, "Error. Structure Name already used.")
        twhat = getNewName(namelist, message1, message2, "Structure", True)
        If Trim(twhat) = "" Then Exit Sub
        readfromform()
        editItem = New DATfrmDrainPitShape
        currentDrawing.globals.testfrmDrainPitShape.Add(editItem)
        editItem.cboCurrentItem.text = twhat
        editItem.createGUID()
        currentDrawing.globals.save("")
        createComboEntries()
        fillcombos()
        writetoform()
        ignoreEvents = True
        form.cboCurrentItem.Text = twhat
        ignoreEvents = False
    End Sub
    Public Function returnCheckList() As List(Of String)
        Dim bob As New List(Of String)
        For Each vItem In currentDrawing.globals.testfrmDrainPitShape
            bob.Add(vItem.cboCurrentItem.text)
        Next
        Return bob
    End Function

    ''' <summary>
    ''' The deletion runs when the value from yesNoMessage, held as a DialogResult, is nonzero.
    ''' editItem is cleared before the combos are rebuilt, so no later read writes into the removed
    ''' definition.
    ''' </summary>
    Sub cmdDelete_Click()
        If editItem Is Nothing Then Exit Sub
        Dim message1 As String
        Dim message2 As String
        Dim twhat As String
        Dim abc As DialogResult
        message1 = GETTEXT(-9999, "Warning.  This will delete ")
        message1 = message1 & "  " & editItem.cboCurrentItem.text
        message2 = GETTEXT(-9999, "Continue?")
        twhat = message1 & vbCrLf & message2
        abc = yesNoMessage(twhat)
        If abc Then

            currentDrawing.globals.testfrmDrainPitShape.Remove(editItem)
            editItem = Nothing
            form.GroupBox1.Visible = False
            ignoreEvents = True
            form.cboCurrentItem.Text = ""
            ignoreEvents = False
            createComboEntries()
            fillcombos()
            currentDrawing.globals.save("")
        End If

    End Sub

    ''' <summary>
    ''' Reads and saves the current edits; setting DialogResult then closes the modal dialog.
    ''' </summary>
    Sub cmdOK_Click()
        readfromform()
        currentDrawing.globals.save("")
        form.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Sub cmdApply_Click()

    End Sub
    ''' <summary>
    ''' Neither reads nor saves. Edits that earlier selector changes already read into definitions
    ''' stay in memory but are not saved here.
    ''' </summary>
    Sub cmdCancel_Click()
        form.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Resets every control to the captured colours and combo font, then marks each changed
    ''' control: combos become flat with bold text, and other controls get a LemonChiffon
    ''' background. Names are upper-cased to match the controldict keys, and unknown names are
    ''' ignored. setUpForm must have run first so the default values exist.
    ''' </summary>
    Sub highlightForm(ByVal changes As List(Of clsDataChecker))
        Dim alower As String
        For Each vcon In controldict
            vcon.Value.BackColor = defaultBack
            vcon.Value.ForeColor = defaultFore
            If TypeOf vcon.Value Is System.Windows.Forms.ComboBox Then
                Dim combo As System.Windows.Forms.ComboBox = vcon.Value
                combo.FlatStyle = FlatStyle.Standard
                combo.Font = comboFont
            End If
        Next

        For Each vitem In changes
            alower = UCase(vitem.controlName)
            If controldict.ContainsKey(alower) Then
                If vitem.combo Then
                    Dim combo As System.Windows.Forms.ComboBox = controldict.Item(alower)
                    combo.FlatStyle = FlatStyle.Flat
                    combo.Font = New Font(comboFont, FontStyle.Bold)
                Else
                    controldict.Item(alower).BackColor = Drawing.Color.LemonChiffon
                End If
            End If
        Next
    End Sub

End Class

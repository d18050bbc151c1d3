' Drives a modal dialog that edits one profile manager entry of a road. The caller sets the
' drawing, road and data object through the write-only properties before showing the form.
' setUpForm fills controldict, which is looked up by upper-cased control name, fills the combos,
' copies data into the form, records default colours and the combo font, and wires the buttons. OK
' validates the name and code, then copies the form into the data object and saves the road. Apply
' saves without checks, then highlights the controls the drawing's comparison reports as changed.
Option Compare Text

Public Class clsfrmProfileManagerSimple
    Implements IFormDataEntry
    Dim form As frmProfileManagerSimple

    Public currentDrawing As clsALLData
    Public currentRoad As clsDummyRoad
    Public dataClass As DATfrmProfileManagerSimple
    Public controldict As Dictionary(Of String, Control)

    Private Sub IFormDataEntry_readFromForm() Implements IFormDataEntry.readFromForm
        Me.readfromform()
    End Sub

    Public Property setObjPlan() As ITreeViewData Implements IFormDataEntry.setObjPlan
        Get
            Return Nothing
        End Get
        Set(ByVal value As ITreeViewData)

        End Set
    End Property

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

            ' CType raises InvalidCastException if the object is not a DATfrmProfileManagerSimple.
            dataClass = CType(value, DATfrmProfileManagerSimple)
        End Set
    End Property

    ''' <summary>
    ''' A new form is built for each showing; ShowDialog blocks until the dialog closes.
    ''' </summary>
    Public Sub showForm()
        form = New frmProfileManagerSimple
        setUpForm()
        form.ShowDialog()
        form.Dispose()
    End Sub

    Private defaultBack As System.Drawing.Color
    Private defaultFore As System.Drawing.Color
    Private comboFont As Font

    Public Sub setUpForm() Implements IFormDataEntry.setUpForm

        ' Needs currentRoad and currentDrawing set beforehand, or this line fails on Nothing.
        form.Text = form.Text & " " & currentRoad.name.userName & " " & currentDrawing.drawingName
        getcontrollist(controldict, form)
        Me.fillcombos()

        writetoform()
        ' Colours are taken from the first control after the data is written, and highlightForm
        ' restores them later.
        Me.defaultBack = form.Controls(0).BackColor
        Me.defaultFore = form.Controls(0).ForeColor


        ' The first ComboBox's font becomes the base for the bold highlight; if there is no combo,
        ' comboFont stays Nothing.
        For Each kvp In controldict
            If TypeOf (kvp.Value) Is ComboBox Then
                Me.comboFont = kvp.Value.Font
                Exit For
            End If
        Next


        Me.addhandlers()
    End Sub

    Public Sub fillcombos()

        For Each vname In dataClass.formVar
            If vname.controltype = modEnums.controltype.combo Then


                ' A combo entry whose control name is not in controldict raises
                ' KeyNotFoundException.
                Dim acombo As ComboBox = CType(controldict(UCase(vname.controlName)), ComboBox)

                ' Combos are filled from the road's parent comboDict, while reading and writing
                ' the form use the drawing's comboDict.
                currentRoad.parentClass.comboDict.fillcombo(acombo, CInt(vname.combo))
            End If
        Next

    End Sub
    Public Sub readfromform()
        genericreadfromformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)
    End Sub

    Public Sub writetoform()
        genericWriteToformDICT(dataClass.formVar, controldict, currentDrawing.comboDict)
    End Sub

    Public Sub addhandlers()
        AddHandler form.cmdOK.Click, AddressOf cmdOK_Click
        AddHandler form.cmdCancel.Click, AddressOf cmdCancel_Click
        AddHandler form.cmdApply.Click, AddressOf cmdApply_Click

    End Sub

    ''' <summary>
    ''' The checks run in order; the first failure shows a message and returns without setting
    ''' DialogResult, so the dialog stays open.
    ''' </summary>
    Public Sub cmdOK_Click()
        If Trim(form.txtsProfileName.Text) = "" Then
            Dim mess As String = GETTEXT(-9999, "Error. Profile name cannot be blank")
            okMessage(mess)
            Exit Sub
        End If

        If currentRoad.profileManager.duplicateProfileManagerName(form.txtsProfileName.Text, dataClass) Then
            Dim mess As String = GETTEXT(-9999, "Error. Profile name is already used")
            okMessage(mess)
            Exit Sub
        End If

        If currentRoad.profileManager.duplicateCodeCodeProfile(form.cboCode.Text, dataClass) Then
            Dim mess As String = GETTEXT(-9999, "Error. Code is already used for Design Profile from Design Code")
            okMessage(mess)
            Exit Sub
        End If

        ' Form values reach the data object only after every check passes, so a rejected OK leaves
        ' the data unchanged.
        readfromform()
        currentRoad.save("")

        form.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Apply runs none of OK's name or code checks before saving.
    ''' </summary>
    Public Sub cmdApply_Click()

        readfromform()
        currentRoad.save("")
        Dim changes As List(Of clsDataChecker) = Nothing

        currentDrawing.compare(dataChecker, currentRoad.name.userName, changes, DataID.DATfrmProfileManagerSimple3045)
        dataChecker.refresh()

        ' If the comparison leaves changes as Nothing, the previous highlighting stays as it was.
        If changes IsNot Nothing Then
            highlightForm(changes)
        End If

    End Sub

    Public Sub cmdCancel_Click()

        form.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Every control is first reset to the recorded defaults, so only the latest changes stay
    ''' marked. A changed combo with a non-zero combo value gets flat style and bold font; any other
    ''' changed control gets a LemonChiffon background. Names not in controldict are ignored.
    ''' </summary>
    Public Sub highlightForm(ByVal changes As List(Of clsDataChecker)) Implements IFormDataEntry.highlightForm
        'back off highlighting on entire form

        For Each kvp In controldict

            kvp.Value.BackColor = defaultBack
            kvp.Value.ForeColor = defaultFore
            If TypeOf (kvp.Value) Is ComboBox Then
                Dim acombo As ComboBox = CType(kvp.Value, ComboBox)
                acombo.FlatStyle = FlatStyle.Standard
                acombo.Font = comboFont

            End If

        Next



        Dim thename As String

        For Each ch In changes
            thename = UCase(ch.controlName)

            If controldict.ContainsKey(thename) Then
                If ch.combo <> 0 Then
                    Dim acombo As ComboBox = CType(controldict(thename), ComboBox)
                    acombo.FlatStyle = FlatStyle.Flat
                    acombo.Font = New Font(comboFont, FontStyle.Bold)

                Else
                    controldict(thename).BackColor = Color.LemonChiffon

                End If
            End If


        Next
    End Sub
    ''' <summary>
    ''' Serves both the showForm and showFormSET interface members.
    ''' </summary>
    Public Sub showFormSET() Implements IFormDataEntry.showForm, IFormDataEntry.showFormSET
        showForm()
    End Sub

    ''' <summary>
    ''' Reads the result of the most recently shown form.
    ''' </summary>
    Public Function formResult() As Boolean Implements IFormDataEntry.formResult
        If form.DialogResult = System.Windows.Forms.DialogResult.OK Then Return True
        Return False
    End Function
End Class

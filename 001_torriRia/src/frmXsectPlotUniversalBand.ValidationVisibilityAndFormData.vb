' Validates, loads and saves the settings dialog for one cross-section plot band, and shows, hides
' or greys its controls to suit the band's kind. Load fills the coded combos and lists every named
' control in myCOntrols. It then reads the settings file of controls to switch off, copies
' passedInClass.newData into the controls through copyFields, and calls drawcontrols once events
' are back on. Check boxes and the data source options redraw on each change, guarded by
' ignoreEvents. The OK, update and style-edit buttons run checkok first; the update and edit
' buttons then copy the controls back with readFromForm before the shared data goes to another
' form. Option Compare Text makes every string comparison here case-insensitive, so "bylay"
' matches "BYLAY".
Option Compare Text
Imports torriRia.modEnums
Imports AcApp = Bricscad.ApplicationServices.Application

Partial Public Class frmXsectPlotUniversalBand
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the checks in a fixed order and stops at the first that fails, showing its message and
    ''' returning False; True means every check passed. Most checks apply only while their frame or
    ''' tick box is active, so a zero height in a greyed frame passes.
    ''' </summary>
    Public Function checkok() As Boolean
        ' Layer data in a plotted band needs a label style whether or not the label style frame is
        ' enabled, and this check runs before the general style check below.
        If optDataSourceAdvanced.checked Then
            If advancedOpt.readText(cboAdvancedType) = "BYLAY" Then
                If chkPlotBand.checked Then
                    If Not chkApplyLabelStyle.checked Then
                        Dim dummy As String = "Error. A Labelstyle must be selected to show Layer Data in a Band"
                        MsgBox(dummy, MsgBoxStyle.OkOnly, "Civil Site Design")
                        Return False
                    End If
                End If
            End If
        End If
        If chkPlotBand.checked Then
            ' Val reads a blank or non-numeric box as 0, so an empty height fails here just like a
            ' typed 0; only exactly 0 is rejected.
            If Val(txtdHeadingHeight.Text) = 0.0 Then
                Dim dummy As String = "Error. Text height for heading is 0"
                MsgBox(dummy, MsgBoxStyle.OkOnly, "Civil Site Design")
                Return False
            End If
        End If
        ' Both tests are needed: the settings file can hide the figures frame, and drawcontrols
        ' disables it while the band is not plotted.
        If frameFigures6.Visible And frameFigures6.Enabled Then
            If Val(txtdFiguresHeight.Text) = 0.0 Then
                Dim dummy As String = "Error. Text height for figures is 0"
                MsgBox(dummy, MsgBoxStyle.OkOnly, "Civil Site Design")
                Return False
            End If
        End If
        If frameLabelStyles7.Enabled Then
            If chkApplyLabelStyle.checked Then
                ' Trim makes a name of only spaces count as empty.
                If Trim(cboLabelStyle.Text) = "" Then
                    Dim dummy As String = "Error. Please select a label style"
                    MsgBox(dummy, MsgBoxStyle.OkOnly, "Civil Site Design")
                    Return False
                End If
            End If
        End If
        ' drawcontrols enables this frame from chkShowXFalls, so in practice both tests follow the
        ' same tick box.
        If frameXfalls13.Enabled Then
            If chkShowXFalls.checked Then
                If Val(txtdxfallheight.text) = 0.0 Then
                    Dim dummy As String = "Error. Text height for crossfall is 0"
                    MsgBox(dummy, MsgBoxStyle.OkOnly, "Civil Site Design")
                    Return False
                End If
            End If
        End If
        If optDataSourceStandard.Checked Then
            If Trim(cboStandardSelection.Text) = "" Then
                Dim dummy As String = "Error. Please select a standard item to plot"
                MsgBox(dummy, MsgBoxStyle.OkOnly, "Civil Site Design")
                Return False
            End If
        End If
        ' This tests the combo's shown text; the stored code is read elsewhere through
        ' advancedOpt.readText.
        If optDataSourceAdvanced.checked Then
            If Trim(cboAdvancedType.Text) = "" Then
                Dim dummy As String = "Error. Please select advanced item to plot"
                MsgBox(dummy, MsgBoxStyle.OkOnly, "Civil Site Design")
                Return False
            End If
        End If
        ' No frame or visibility test here: a ticked surface label box always needs a style, even
        ' if the settings file hid the box.
        If chkSurfaceLabels.checked Then
            If Trim(cboSUrfaceLabelStyle.Text) = "" Then
                Dim dummy As String = "Error. Please select a section label style"
                MsgBox(dummy, MsgBoxStyle.OkOnly, "Civil Site Design")
                Return False
            End If
        End If

        Return True


    End Function

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        ' Setting DialogResult closes the form when it is shown modally; nothing is read from the
        ' controls here.
        Me.DialogResult = DialogResult.Cancel
        Exit Sub
    End Sub

    ''' <summary>
    ''' Returns checkok's result unchanged; the button handlers call this rather than checkok.
    ''' </summary>
    Public Function checkForm() As Boolean

        Return checkok()

    End Function

    ''' <summary>
    ''' Reloads the plot item files, refills each style combo and puts back the text that was there,
    ''' so the lists change without dropping the current entries. The surface label combo draws on
    ''' the PLOTLAYERSSURFACE list; the other three draw on PLOTLAYERS.
    ''' </summary>
    Public Sub fixUpStyleCombos()
        ' loadfiles runs first so that addToCombo works from the lists as they are now stored.
        zdat.localPlotItems.loadfiles()
        Dim oldText As String

        oldText = cboLabelStyle.Text
        zdat.localPlotItems.addToCombo(cboLabelStyle, "PLOTLAYERS")
        cboLabelStyle.Text = oldText

        oldText = cboLineLabelStyle.Text
        zdat.localPlotItems.addToCombo(cboLineLabelStyle, "PLOTLAYERS")
        cboLineLabelStyle.Text = oldText

        oldText = cboLeftLabelStyle.Text
        zdat.localPlotItems.addToCombo(cboLeftLabelStyle, "PLOTLAYERS")
        cboLeftLabelStyle.Text = oldText

        oldText = cboSUrfaceLabelStyle.Text
        zdat.localPlotItems.addToCombo(cboSUrfaceLabelStyle, "PLOTLAYERSSURFACE")
        cboSUrfaceLabelStyle.Text = oldText

    End Sub

    ''' <summary>
    ''' Checks and copies the controls into passedInClass before opening the style list editor,
    ''' which starts at the style named in the combo and edits the same localPlotItems that the
    ''' combos are filled from. The three other edit buttons follow the same steps with their own
    ''' combo.
    ''' </summary>
    Private Sub cmdstartedit_Click(sender As Object, e As EventArgs) Handles cmdstartedit.Click

        If Not checkForm() Then Exit Sub
        readFromForm()
        Dim form As New frmPlotItemEditList
        form.specifiedStyle = cboLabelStyle.Text
        form.editplotlist = zdat.localPlotItems
        form.plottingtype = "PLOTLAYERS"
        form.xsectform = xsectForm
        form.cmdupdate.Visible = True
        ' The result is held as an Integer and the If treats any value but None (0) as True, so
        ' Cancel (2) also refills the combos.
        Dim result As Integer = AcApp.ShowModalDialog(form)
        If result Then
            fixUpStyleCombos()
        End If

    End Sub

    ''' <summary>
    ''' Same steps as cmdstartedit_Click, starting the editor at the left label style.
    ''' </summary>
    Private Sub cmdLeftLabelStyleEdit_Click(sender As Object, e As EventArgs) Handles cmdLeftLabelStyleEdit.Click
        If Not checkForm() Then Exit Sub
        readFromForm()
        Dim form As New frmPlotItemEditList
        form.specifiedStyle = cboLeftLabelStyle.Text
        form.editplotlist = zdat.localPlotItems
        form.plottingtype = "PLOTLAYERS"
        form.xsectform = xsectForm
        form.cmdupdate.Visible = True
        Dim result As Integer = AcApp.ShowModalDialog(form)
        If result Then
            fixUpStyleCombos()
        End If

    End Sub

    ''' <summary>
    ''' Same steps as cmdstartedit_Click, starting the editor at the line label style.
    ''' </summary>
    Private Sub cmdLineLabelStyleEdit_Click(sender As Object, e As EventArgs) Handles cmdLineLabelStyleEdit.Click
        If Not checkForm() Then Exit Sub
        readFromForm()
        Dim form As New frmPlotItemEditList
        form.specifiedStyle = cboLineLabelStyle.Text
        form.editplotlist = zdat.localPlotItems
        form.plottingtype = "PLOTLAYERS"
        form.xsectform = xsectForm
        form.cmdupdate.Visible = True
        Dim result As Integer = AcApp.ShowModalDialog(form)
        If result Then
            fixUpStyleCombos()
        End If
    End Sub

    ''' <summary>
    ''' Uses the PLOTLAYERSSURFACE list, the same list that fixUpStyleCombos refills the surface
    ''' label combo from.
    ''' </summary>
    Private Sub cmdSUrfaceLabelStyle_Click(sender As Object, e As EventArgs) Handles cmdSUrfaceLabelStyle.Click
        If Not checkForm() Then Exit Sub
        readFromForm()
        Dim form As New frmPlotItemEditList
        form.specifiedStyle = cboSUrfaceLabelStyle.Text
        form.editplotlist = zdat.localPlotItems
        form.plottingtype = "PLOTLAYERSSURFACE"
        form.xsectform = xsectForm
        form.cmdupdate.Visible = True
        Dim result As Integer = AcApp.ShowModalDialog(form)
        If result Then
            fixUpStyleCombos()
        End If


    End Sub

    ''' <summary>
    ''' Loads the code pairs for roadName, lets the user edit them in the lookup form and writes
    ''' them back. No band setting is read or written here, so checkForm is not run.
    ''' </summary>
    Private Sub cmdPlotCodes_Click(sender As Object, e As EventArgs) Handles cmdCodeLookUp.Click

        Try
            Dim myCodes As New clsMXCodePair1
            myCodes.roadname = roadName
            myCodes.readfile()
            myCodes.roadname = roadName
            Dim form As New frmMXCodeLookup
            ' The title shows the road as guidstuffCH formats it for output.
            form.Text = "Code Lookup:- " & myalign.guidstuffCH(roadName, GUIDSTuff.output)
            form.dataClass = myCodes
            Dim result As Integer = AcApp.ShowModalDialog(form)
            ' Codes are written back only for a nonzero result. Any failure while reading, showing
            ' or writing is logged and shown to the user.
            If result Then
                myCodes.writetofile()
            End If
            Exit Sub
        Catch ex As Exception
            debugPrintException(ex)
            MsgBox("Error. Codes could not be read or saved: " & ex.Message, MsgBoxStyle.OkOnly, "Civil Site Design")
        End Try

    End Sub

    ''' <summary>
    ''' Applies the band to the open cross-section form without closing this dialog. A band not yet
    ''' in xsectForm's list gets the next plot item ID and is added once; later presses find it
    ''' through Contains and only redraw.
    ''' </summary>
    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click

        If Not checkForm() Then Exit Sub
        readFromForm()
        If Not xsectForm.plotItems.plotProfiles.Contains(passedInClass) Then
            ' The ID is set before Add, so the list never holds this band without one.
            passedInClass.newData.baseSettings.txtIDrawingID = getNextPlotItemID()
            xsectForm.plotItems.plotProfiles.Add(passedInClass)
        End If
        ' The redraw comes after the list is settled, so a band added just above is included.
        xsectForm.update("a")
        Exit Sub

    End Sub

    Private Sub GroupBox4_Enter(sender As Object, e As EventArgs)

    End Sub

    Private Sub GroupBox3_Enter(sender As Object, e As EventArgs)

    End Sub

    Private Sub frameFigures_Enter(sender As Object, e As EventArgs) Handles frameFigures6.Enter

    End Sub

    Private Sub Label30_Click(sender As Object, e As EventArgs)

    End Sub

    Private Sub TabPage3_Click(sender As Object, e As EventArgs) Handles TabPage3.Click

    End Sub

    Private Sub frameLineControls_Enter(sender As Object, e As EventArgs) Handles frameLineControls15.Enter

    End Sub


    ''' <summary>
    ''' Resets every listed control to visible and enabled, giving drawcontrols a known starting
    ''' state; controls in excludelist are never touched because getcontrolsTop left them out.
    ''' </summary>
    Public Sub turnOnAllControls()
        For Each kvp As KeyValuePair(Of String, Control) In myCOntrols
            With kvp
                .Value.Visible = True
                .Value.Enabled = True
            End With
        Next
    End Sub


    ''' <summary>
    ''' Each change handler below returns at once while ignoreEvents is set, so Load filling the
    ''' controls does not redraw for every value set.
    ''' </summary>
    Private Sub chkPlotBand_CheckedChanged(sender As Object, e As EventArgs) Handles chkPlotBand.CheckedChanged
        If ignoreEvents Then Exit Sub
        drawcontrols()
    End Sub

    Private Sub cboStandardSelection_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboStandardSelection.SelectedIndexChanged
        If ignoreEvents Then Exit Sub
        drawcontrols()
    End Sub

    Private Sub chkLineControl_CheckedChanged(sender As Object, e As EventArgs) Handles chkLineControl.CheckedChanged
        If ignoreEvents Then Exit Sub
        drawcontrols()
    End Sub


    Private Sub chkShowXFalls_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowXFalls.CheckedChanged
        If ignoreEvents Then Exit Sub
        drawcontrols()
    End Sub

    Private Sub chkSurfaceLabels_CheckedChanged(sender As Object, e As EventArgs) Handles chkSurfaceLabels.CheckedChanged

        If ignoreEvents Then Exit Sub
        drawcontrols()

    End Sub

    Public Sub controlsOff(offlist As List(Of String))

        For Each ctl As Control In Me.Controls
            With ctl


            End With
        Next


    End Sub

    ''' <summary>
    ''' Walks the whole tab order from the form with GetNextControl, which also enters containers,
    ''' and keys each named control by its upper-case name so copyFields can match field names of
    ''' any case. Unnamed controls and those in excludelist are skipped, so excludelist must be set
    ''' before this runs.
    ''' </summary>
    Public Sub getcontrolsTop()

        myCOntrols = New Dictionary(Of String, Control)
        Dim nextCont As Control = Me
        Do
            nextCont = Me.GetNextControl(nextCont, True)
            If nextCont IsNot Nothing Then
                Dim comparer As String = UCase(nextCont.Name)
                If Trim(comparer) <> "" Then
                    If Not excludelist.Contains(comparer) Then
                        Me.myCOntrols.Add(comparer, nextCont)
                    End If
                End If
            End If
        Loop Until nextCont Is Nothing

    End Sub

    ''' <summary>
    ''' Kinds of band used as keys in the settings file: drawcontrols passes the member's name, not
    ''' its number, to setOff, so renaming a member changes the key it looks up. Each generic kind
    ''' is its fixed kind plus 100, apart from genericNothing, genericstrings and genericblank.
    ''' </summary>
    Private Enum displaySettings
        offsets = 1
        existing = 2
        design = 3
        codes = 5
        surface = 6
        csdsurface = 7
        bylayer = 8
        htdiff = 9

        strings = 10

        blank = 11

        genericoffsets = 101
        genericexisting = 102
        genericdesign = 103
        genericcodes = 105
        genericsurface = 106
        genericcsdsurface = 107
        genericbylayer = 108
        generichtdiff = 109
        genericNothing = 110

        genericstrings = 111
        genericblank = 112

    End Enum

    ''' <summary>
    ''' Rereads the settings file and redraws, so edits to that file take effect without reopening
    ''' the dialog.
    ''' </summary>
    Private Sub cmdUpdateButtons_Click(sender As Object, e As EventArgs) Handles cmdUpdateButtons.Click
        onoffstuff = New clsFormOff2(pbFixed(zdat.filePaths.commonFolder) & "frmXsectPlotUniversalBand.txt")
        drawcontrols()
    End Sub



    Private Sub chkDrawLines_CheckedChanged(sender As Object, e As EventArgs) Handles chkDrawLines.CheckedChanged
        If ignoreEvents Then Exit Sub
        drawcontrols()
    End Sub

    Private Sub chkApplyLabelStyle_CheckedChanged(sender As Object, e As EventArgs) Handles chkApplyLabelStyle.CheckedChanged
        If ignoreEvents Then Exit Sub
        drawcontrols()
    End Sub

    Private Sub flexMergeItems_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexMergeItems.DataError
        ' With ThrowException False the grid raises no exception for a bad cell value, and the
        ' error is dropped without a message.
        e.ThrowException = False
        Exit Sub
    End Sub

    Private Sub flexAddTo_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles flexAddTo.DataError
        e.ThrowException = False
        Exit Sub
    End Sub

    ''' <summary>
    ''' SelectionChangeCommitted fires only when the user makes a choice, not when code sets the
    ''' selection, so Load's filling does not run this.
    ''' </summary>
    Private Sub cboStandardSelection_SelectionChangeCommitted(sender As Object, e As EventArgs) Handles cboStandardSelection.SelectionChangeCommitted
        turnOnFrameForSurfaceXFalls()
    End Sub

    ''' <summary>
    ''' GroupBox2 is shown only for a fixed surface band whose chosen surface findSurface finds and
    ''' iscivil3d reports as false; in every other case it stays hidden.
    ''' </summary>
    Public Sub turnOnFrameForSurfaceXFalls()
        GroupBox2.Visible = False
        If passedInClass.newData.baseSettings.cboTypeIsFixed = plotSectiontype.fromSurface Then
            Dim mysurf As clsMySurfaces = zdat.mysurface
            Dim surfid As Integer = mysurf.findSurface(cboStandardSelection.Text)
            ' An id of 0 counts as no surface found and leaves the box hidden.
            If surfid = 0 Then Exit Sub

            If Not zdat.mysurface.iscivil3d(surfid) Then
                GroupBox2.Visible = True
            End If

        End If
    End Sub

#Region "Load, reading and writing, and the controls' state"

    ''' <summary>
    ''' The caller sets passedInClass (and xsectForm when editing) before showing the form.
    ''' cmdUpdate, cmdOK and cmdCancel stay out of myCOntrols, so drawcontrols never shows an update
    ''' button that the caller hid.
    ''' </summary>
    Private Sub frmXsectPlotUniversalBand_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Events stay off while the combos and values are filled, so the change handlers do not
        ' redraw a half-loaded form; drawcontrols runs once at the end instead.
        ignoreEvents = True
        ' Each coded combo pairs a stored code with the text shown. copyFields stores the code and
        ' bandState and cmdEditAdvanced_Click switch on it, so these codes must match what they
        ' test.
        advancedOpt = New clsComboOptions
        advancedOpt.addTRX2("HTDIFF", "Height Difference")
        advancedOpt.addTRX2("BYLAY", "Layers")
        advancedOpt.addTRX2("BYSURF", "Surface")
        advancedOpt.addTRX2("BYLINE", "Road Index")
        advancedOpt.fillcombo(cboAdvancedType, True)
        filterprocess = New clsComboOptions
        filterprocess.addTRX2("fromCL", "From Centreline")
        filterprocess.addTRX2("fromOutside", "From Outside")
        filterprocess.addTRX2("LtoR", "Left to Right")
        filterprocess.addTRX2("RtoL", "Right to Left")
        filterprocess.fillcombo(cboProcessing, True)
        surfaceCodedPlotFlagOptions = New clsComboOptions
        surfaceCodedPlotFlagOptions.addTRX2("ALL", "All")
        surfaceCodedPlotFlagOptions.addTRX2("BOTHY", "Both Flags Y")
        surfaceCodedPlotFlagOptions.addTRX2("ANYY", "Any Flag Y")
        surfaceCodedPlotFlagOptions.fillcombo(cboFlagSetting, True)

        ' The two bracketed entries come first, then the surface names.
        cboStandardSelection.Items.AddRange({"[Existing]", "[Design]"})
        cboStandardSelection.Items.AddRange(zdat.mysurface.returnSurfaceListCheckOut.ToArray)
        ' The order matters: excludelist before getcontrolsTop reads it, and the control list
        ' before writeToForm, because copyFields finds controls only through myCOntrols.
        excludelist = New List(Of String) From {"CMDUPDATE", "CMDOK", "CMDCANCEL"}
        getcontrolsTop()
        ' The settings file must be loaded before the first drawcontrols call, which hands it
        ' myCOntrols.
        onoffstuff = New clsFormOff2(pbFixed(zdat.filePaths.commonFolder) & "frmXsectPlotUniversalBand.txt")
        writeToForm()
        ignoreEvents = False
        drawcontrols()
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Public Sub writeToForm()
        copyFields(True)
        ' A stored 2 checks Advanced; any other value, the annotation sources of 100 and up
        ' included, shows as Standard.
        optDataSourceStandard.Checked = (passedInClass.newData.baseSettings.optDataSource <> 2)
        optDataSourceAdvanced.Checked = (passedInClass.newData.baseSettings.optDataSource = 2)
    End Sub

    ''' <summary>
    ''' Data source 1 is a standard item, 2 an advanced one configured by its own dialog. The
    ''' profile annotation sources (100 and up) are kept as they are.
    ''' </summary>
    Public Sub readFromForm()
        copyFields(False)
        With passedInClass.newData.baseSettings
            ' For example, a stored 1 becomes 2 when Advanced is checked, while a stored 105 stays
            ' 105 whichever option is checked.
            If .optDataSource < 100 Then .optDataSource = IIf(optDataSourceAdvanced.Checked, 2, 1)
        End With
    End Sub

    ''' <summary>
    ''' Each public field of the band's data sections goes to or from the control of the same name
    ''' (myCOntrols is keyed in upper case). Check boxes and option buttons hold "1" or "0"; coded
    ''' combos show their text and store their code; a grid holds a list of names in its first
    ''' column; numbers are read with Val.
    ''' </summary>
    Private Sub copyFields(ByVal toForm As Boolean)
        ' Fields named here are stored as codes rather than as the shown text.
        Dim codedCombos As New Dictionary(Of String, clsComboOptions) From {
            {"CBOADVANCEDTYPE", advancedOpt}, {"CBOPROCESSING", filterprocess}, {"CBOFLAGSETTING", surfaceCodedPlotFlagOptions}}
        With passedInClass.newData
            ' Only these nine sections are copied; dSUrface, dLayers and htDiff are changed by
            ' cmdEditAdvanced_Click instead.
            For Each section As Object In New Object() {.baseSettings, .filter, .bandLines, .labelStyles, .xfall, .masking, .merge, .addToOffsetList, .useOffsetList}
                ' GetFields returns public fields only, so data held in properties or private
                ' fields is not copied.
                For Each field As Reflection.FieldInfo In section.GetType.GetFields()
                    Dim ctl As Control = Nothing
                    ' A field with no control of the same name is skipped, so a section can hold
                    ' data this form does not show.
                    If Not myCOntrols.TryGetValue(UCase(field.Name), ctl) Then Continue For
                    Dim value As Object = field.GetValue(section)
                    If TypeOf ctl Is CheckBox Then
                        ' On the way in, a stored "1" ticks the box and any other value, blank
                        ' included, clears it.
                        If toForm Then CType(ctl, CheckBox).Checked = (Trim(value) = "1") Else value = readCheckBox01(ctl)
                    ElseIf TypeOf ctl Is RadioButton Then
                        If toForm Then CType(ctl, RadioButton).Checked = (Trim(value) = "1") Else value = IIf(CType(ctl, RadioButton).Checked, "1", "0")
                    ElseIf TypeOf ctl Is DataGridView Then
                        Dim grid As DataGridView = ctl
                        Dim names As List(Of String) = value
                        If toForm Then
                            grid.Rows.Clear()
                            For Each name As String In names
                                grid.Rows.Add(name)
                            Next
                        Else
                            names.Clear()
                            For Each row As DataGridViewRow In grid.Rows
                                If Not row.IsNewRow AndAlso Trim(row.Cells(0).Value) <> "" Then names.Add(row.Cells(0).Value)
                            Next
                        End If
                        Continue For
                    ElseIf codedCombos.ContainsKey(UCase(field.Name)) Then
                        If toForm Then codedCombos(UCase(field.Name)).writeText(ctl, value) Else value = codedCombos(UCase(field.Name)).readText(CType(ctl, ComboBox))
                    ElseIf field.FieldType Is GetType(String) Then
                        If toForm Then ctl.Text = value Else value = ctl.Text
                    ElseIf field.FieldType Is GetType(Double) Or field.FieldType Is GetType(Integer) Then
                        ' Reading uses Val, so "12.5m" reads as 12.5 and "abc" as 0. ChangeType to
                        ' Integer rounds half to even, so 2.5 is stored as 2.
                        If toForm Then ctl.Text = Trim(myUtility.fPbFormat(CDbl(value), 10, 3)) Else value = Convert.ChangeType(Val(ctl.Text), field.FieldType)
                    Else
                        ' A field of any other type has no matching kind of control and is left as
                        ' it is.
                        Continue For
                    End If
                    ' Only reading writes back; filling the form never changes the data.
                    If Not toForm Then field.SetValue(section, value)
                Next
            Next
        End With
    End Sub

    ''' <summary>
    ''' Shows every control, hides or disables those that the settings file lists for the band's
    ''' kind, then greys the parts that the ticked boxes and the data source switch off. Boxes the
    ''' designer ticks call it before Load has listed the controls; it then does nothing.
    ''' </summary>
    Public Sub drawcontrols()
        If myCOntrols Is Nothing Then Exit Sub
        ' The kind is worked out from the current data source and advanced type; for example, a
        ' generic band with Advanced and Layers chosen gives genericbylayer.
        formSTate = bandState()
        ' The reset comes first, so a control hidden for the previous kind comes back before
        ' setOff hides this kind's list.
        turnOnAllControls()
        onoffstuff.setOff(myCOntrols, formSTate.ToString)
        ' These lines run after setOff, so the tick boxes and options decide Enabled for the
        ' controls named here, whatever setOff set; Visible stays as setOff left it.
        cboStandardSelection.Enabled = optDataSourceStandard.Checked
        cboAdvancedType.Enabled = optDataSourceAdvanced.Checked
        cmdEditAdvanced.Enabled = optDataSourceAdvanced.Checked
        cboLineLayer.Enabled = chkDrawLines.Checked
        frameHeadings4.Enabled = chkPlotBand.Checked
        frameFigures6.Enabled = chkPlotBand.Checked
        frameLineControls15.Enabled = chkLineControl.Checked
        cboLabelStyle.Enabled = chkApplyLabelStyle.Checked
        frameLabelStyles7.Enabled = chkApplyLabelStyle.Checked
        frameXfalls13.Enabled = chkShowXFalls.Checked
        cboSUrfaceLabelStyle.Enabled = chkSurfaceLabels.Checked
    End Sub

    ''' <summary>
    ''' A fixed band type gives its own kind. A generic band takes the kind of its advanced source,
    ''' 100 higher, and genericNothing while it plots a standard item.
    ''' </summary>
    Private Function bandState() As displaySettings
        Select Case passedInClass.newData.baseSettings.cboTypeIsFixed
            Case plotSectiontype.offset : Return displaySettings.offsets
            Case plotSectiontype.existing : Return displaySettings.existing
            Case plotSectiontype.design : Return displaySettings.design
            Case plotSectiontype.designcodes : Return displaySettings.codes
            Case plotSectiontype.fromSurface : Return displaySettings.surface
            Case plotSectiontype.ardsurface : Return displaySettings.csdsurface
            Case plotSectiontype.layers : Return displaySettings.bylayer
            Case plotSectiontype.htDiff : Return displaySettings.htdiff
            Case plotSectiontype.fromStrings : Return displaySettings.strings
            Case plotSectiontype.blankBand : Return displaySettings.blank
        End Select
        ' Reached only for a band type that none of the cases above matched.
        If optDataSourceStandard.Checked Then Return displaySettings.genericNothing
        Select Case advancedOpt.readText(cboAdvancedType)
            Case "HTDIFF" : Return displaySettings.generichtdiff
            Case "BYLAY" : Return displaySettings.genericbylayer
            ' BYSURF maps to the csdsurface kind; BYLINE, like any other code, gets
            ' genericNothing.
            Case "BYSURF" : Return displaySettings.genericcsdsurface
            Case Else : Return displaySettings.genericNothing
        End Select
    End Function

    Private Sub cboAdvancedType_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboAdvancedType.SelectedIndexChanged
        If ignoreEvents Then Exit Sub
        drawcontrols()
    End Sub

    ''' <summary>
    ''' Switching the data source raises CheckedChanged on both option buttons, so drawcontrols can
    ''' run twice; each call rebuilds the whole state from scratch.
    ''' </summary>
    Private Sub optDataSourceAdvanced_CheckedChanged(sender As Object, e As EventArgs) Handles optDataSourceAdvanced.CheckedChanged
        If ignoreEvents Then Exit Sub
        drawcontrols()
    End Sub

    Private Sub optDataSourceStandard_CheckedChanged(sender As Object, e As EventArgs) Handles optDataSourceStandard.CheckedChanged
        If ignoreEvents Then Exit Sub
        drawcontrols()
    End Sub

    ''' <summary>
    ''' Configure Source: the advanced source's settings of the type chosen. A surface is edited in
    ''' frmxsectplotJustSurface22 through clsfrmXsectplotOtherSUrface20 and layers with their main
    ''' and alternate surfaces in frmXsectPlotBdyByLay7, as the chainage data maps them; the height
    ''' difference in frmxsectplotHtDiff. On OK the summary shows the choice; the band string keeps it.
    ''' </summary>
    Private Sub cmdEditAdvanced_Click(sender As Object, e As EventArgs) Handles cmdEditAdvanced.Click
        With passedInClass.newData
            ' A code with no case here, BYLINE included, opens nothing.
            Select Case advancedOpt.readText(cboAdvancedType)
                Case "BYSURF"
                    Dim dia As New frmxsectplotJustSurface22
                    ' The surface dialog gets a new holder filled from the band, and only the
                    ' surface name is copied back after OK.
                    dia.passedInClass = New clsfrmXsectplotOtherSUrface20
                    dia.passedInClass.data.cboSurfaceName = .dSUrface.cboSUrface
                    dia.passedInClass.data.cboLineLayer = .baseSettings.cboLineLayer
                    checkIfMegaSurfaceIsNothing()
                    dia.userForm_Initialize()
                    dia.writeToForm()
                    ' Any result but OK leaves the band and the summary unchanged.
                    If AcApp.ShowModalDialog(Me, dia, False) <> DialogResult.OK Then Exit Sub
                    dia.readFromForm()
                    .dSUrface.cboSUrface = dia.passedInClass.data.cboSurfaceName
                    LblAdvancedSummary.Text = .dSUrface.makeFormString
                Case "BYLAY"
                    Dim dia As New frmXsectPlotBdyByLay7
                    ' As with the surface, a new holder carries the two surface names in and,
                    ' after OK, back out.
                    dia.passedInClass = New clsXsectPlotBdyByLay7
                    dia.roadName = roadName
                    dia.passedInClass.data.cboMainSurface = .dLayers.cboInterpolationSurface
                    dia.passedInClass.data.cboAlternateSurface = .dLayers.cboALternateSurface
                    dia.UserForm_Initialize()
                    dia.writetoform()
                    If AcApp.ShowModalDialog(Me, dia, False) <> DialogResult.OK Then Exit Sub
                    dia.readfromform()
                    .dLayers.cboInterpolationSurface = dia.passedInClass.data.cboMainSurface
                    .dLayers.cboALternateSurface = dia.passedInClass.data.cboAlternateSurface
                    LblAdvancedSummary.Text = .dLayers.makeFormString
                Case "HTDIFF"
                    Dim dia As New frmxsectplotHtDiff
                    ' Unlike the other two cases, the dialog is given .htDiff itself rather than a
                    ' new holder, and its readFromForm runs only after OK.
                    dia.passedInClass = .htDiff
                    dia.userForm_Initialize()
                    dia.writeToForm()
                    If AcApp.ShowModalDialog(Me, dia, False) <> DialogResult.OK Then Exit Sub
                    dia.readFromForm()
                    LblAdvancedSummary.Text = .htDiff.makeFormString
            End Select
        End With
    End Sub

    ''' <summary>
    ''' The caller reads the form after OK, so only the checks run here.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' A failed check leaves the dialog open, with its message already shown.
        If Not checkForm() Then Exit Sub
        Me.DialogResult = DialogResult.OK
    End Sub

#End Region

End Class

Option Compare Text

Partial Public Class frmProfBasics
    Inherits System.Windows.Forms.Form

    Public WithEvents txtdYOffset As System.Windows.Forms.TextBox
    Public WithEvents txtdXOffset As System.Windows.Forms.TextBox
    Public WithEvents Label94 As System.Windows.Forms.Label
    Public WithEvents Label93 As System.Windows.Forms.Label
    Public WithEvents cboTextJustification As System.Windows.Forms.ComboBox
    Public WithEvents Label92 As System.Windows.Forms.Label


    Private Sub frmProfBasics_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Capture every tab page in designer order before anything is removed, because tabdisplay
        ' rebuilds the tab control only from this list.
        saveTabs()

        Dim reader As New clsTitleBlockReader
        reader.ReadTitleBlocks()
        reader.fillCombo(cboTitleBlock)

        Dim layerlist As List(Of String)
        Call getLayerlistComboARDColours(layerlist)
        cboTextLayer.Items.AddRange(layerlist.ToArray)
        cboBasicLineWorkLayer.Items.AddRange(layerlist.ToArray)
        cboTitleBlockLayer.Items.AddRange(layerlist.ToArray)

        With zdat
            .myFonts.fontsAddToCombo(cboTextStyle)

            fillComboWithLayers(cboGridLineLayerHM)
            fillComboWithLayers(cboTickLayerHM)
            fillComboWithLayers(cboTextLayerHM)
            .myFonts.fontsAddToCombo(cboTextStyleHM)
            fillComboWithLayers(cboGridLineLayerHS)
            fillComboWithLayers(cboTickLayerHS)
            fillComboWithLayers(cboTextLayerHS)
            .myFonts.fontsAddToCombo(cboTextStyleHS)
            fillComboWithLayers(cboGridLineLayerVM)
            fillComboWithLayers(cboTickLayerVM)
            fillComboWithLayers(cboTextLayerVM)
            .myFonts.fontsAddToCombo(cboTextStyleVM)
            fillComboWithLayers(cboGridLineLayerVS)
            fillComboWithLayers(cboTickLayerVS)
            fillComboWithLayers(cboTextLayerVS)
            .myFonts.fontsAddToCombo(cboTextStyleVS)

            fillComboWithLayers(cboHeadingLayer)

            fillComboWithLayers(cboFiguresLayer)
            fillComboWithLayers(cboPlotLineLayerDefault)

            .myFonts.fontsAddToCombo(cboHeadingTextStyle)
            .myFonts.fontsAddToCombo(cboFiguresStyle)

            ' Option Compare Text makes this comparison, and the plotType = "XSect" tests,
            ' case-insensitive.
            If .myDefaults.mUnits = "Imperial" Then
                txtIHorScale.Visible = False
                txtIVerticalScale.Visible = False
                Call fillImperialScales(cboHorScale)
                Call fillImperialScales(cboVertScale)
                cboHorScale.Visible = True
                cboVertScale.Visible = True
                ' The scale combos take the left position of the hidden imperial text boxes, so
                ' either input appears in the same place.
                cboHorScale.Left = txtIHorScale.Left
                cboVertScale.Left = txtIVerticalScale.Left
            Else
                txtIHorScale.Visible = True
                txtIVerticalScale.Visible = True
                cboHorScale.Visible = False
                cboVertScale.Visible = False
            End If
        End With ' zdat

        Call writeToForm()

        setuptabsforsections()
        ' formLoading stays True while writeToForm fills the controls and turns False before
        ' showwidthboxes and showTitleBlockControls run.
        formLoading = False
        showwidthboxes()
        showTitleBlockControls()
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    ''' <summary>
    ''' Hides the section-only layout controls. It also replaces the datum position choices with
    ''' three fixed entries, and Items.Clear drops any current selection.
    ''' </summary>
    Sub turnoffsectionstuff()
        Label17.Visible = False
        Label18.Visible = False
        Label19.Visible = False
        Label20.Visible = False
        Label21.Visible = False
        chkSingleLayout.Visible = False
        txtDDatumToGrade.Visible = False
        txtDGradeToLength.Visible = False
        txtDFinalGap.Visible = False
        cboSingleRows.Visible = False
        cboDatumPosition.Items.Clear()
        cboDatumPosition.Items.Add("Lowest Point")
        cboDatumPosition.Items.Add("NS C.L.")
        cboDatumPosition.Items.Add("Design C.L.")
    End Sub

    Sub setuptabsforsections()
        'should be only one stage layouts tabs
        Call tabdisplay()


    End Sub

    Sub saveTabs()
        'for then adding and subtracting them to the tab control
        listoftabs = New List(Of TabPage)
        For Each tab In TabControl1.TabPages
            listoftabs.Add(tab)
        Next
    End Sub

    Sub tabdisplay()
        'this code is now supposed to work to keep track of which tabs are displayed and how many


        For idx As Integer = TabControl1.TabPages.Count - 1 To 0 Step -1
            TabControl1.TabPages.RemoveAt(idx)
        Next

        If chkEnableGrid.Checked = True Then
            For idx As Integer = 0 To listoftabs.Count - 1
                TabControl1.TabPages.Add(listoftabs(idx))
            Next
        Else
            ' With the grid off, the loop stops at Count - 4 and leaves out the last three saved
            ' pages. For example, 8 pages add indices 0 to 4. The grid tabs must therefore stay
            ' the last three in designer order.
            For idx As Integer = 0 To listoftabs.Count - 4
                TabControl1.TabPages.Add(listoftabs(idx))
            Next
        End If

        ' GroupBox6 is only hidden here and never shown again, so it stays visible only for cross
        ' sections.
        If UCase(plotType) <> "XSECT" Then
            GroupBox6.Visible = False
        End If
    End Sub

    Sub setuptabsforProfiles()
        'should be only one stage layouts tabs

        Call tabdisplay()

        GroupBox6.Visible = False

    End Sub


    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim cancel As Boolean = checkForm()
        ' A False result keeps the dialog open because DialogResult is left unset.
        If cancel = False Then
            Exit Sub
        End If
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub


    ''' <summary>
    ''' Returns True only when every check passes. On the first failure it shows one message and
    ''' returns False, so later fields are not checked.
    ''' </summary>
    Function checkForm() As Boolean

        'this just checks some values that the program itself while requiring. ie any text that can't be misspelled or mistyped!

        If plotType = "XSect" Then
            Dim sMsg As String

            Dim hscaledouble As Double
            Dim vscaledouble As Double

            Dim distance As Double

            With zdat
                If .myDefaults.mUnits = "Imperial" Then
                    'no point continuing if badheights and scales are going to break things
                    If Val(txtDDefaultBandHeight.Text) < 0.1 Then
                        MsgBox("Error. Default Band Height is invalid", vbOKOnly, "Civil Site Design")
                        Return False
                    End If

                    If Trim(cboHorScale.Text) = "" Then
                        MsgBox("Error. Horizontal Scale is invalid", vbOKOnly, "Civil Site Design")
                        Return False
                    End If

                    If Trim(cboVertScale.Text) = "" Then
                        MsgBox("Error. Vertical Scale is invalid", vbOKOnly, "Civil Site Design")
                        Return False
                    End If

                    hscaledouble = workoutscale(cboHorScale.Text)
                    ' Any result at or below zero from workoutscale is rejected, including text it
                    ' cannot read as a scale.
                    If hscaledouble <= 0 Then
                        MsgBox("Error. Horizontal Scale is invalid. Select from list or enter 1/x  (1 inch = x feet)", vbOKOnly, "Civil Site Design")
                        Return False
                    End If

                    vscaledouble = workoutscale(cboVertScale.Text)
                    If vscaledouble <= 0 Then
                        MsgBox("Error. Vertical Scale is invalid. Select from list or enter 1/x  (1 inch = x feet)", vbOKOnly, "Civil Site Design")
                        Return False
                    End If
                Else
                    'no point continuing if badheights and scales are going to break things
                    If Val(txtDDefaultBandHeight.Text) < 1 Then
                        MsgBox("Error. Default Band Height is invalid", vbOKOnly, "Civil Site Design")
                        Return False
                    End If

                    If Val(txtIHorScale.Text) < 1 Then
                        MsgBox("Error. Horizontal Scale is invalid", vbOKOnly, "Civil Site Design")
                        Return False
                    End If

                    If Val(txtIVerticalScale.Text) < 1 Then
                        MsgBox("Error. Vertical Scale is invalid", vbOKOnly, "Civil Site Design")
                        Return False
                    End If
                End If


                distance = Val(txtDDatumMinimumClearance.Text)
                ' A clearance under 0.0001 counts as none. Cranking distance 2 is reset to "0.0"
                ' and the cranking checks are skipped.
                If distance < 0.0001 Then
                    txtdCrankingDistance2.Text = "0.0"
                    txtdCrankingDistance2.Text = "0.0"
                    'no check required basically .....will move to lowest point
                Else
                    ' The cranking checks require 0 < distance 1 < distance 2 <= clearance. For
                    ' example, clearance 5, distance 1 = 1 and distance 2 = 3 pass, but distance 2
                    ' = 6 fails.
                    If Val(txtdCrankingDistance2.Text) > Val(txtDDatumMinimumClearance.Text) Then
                        sMsg = "Error. Cranking Distance 2 must be less than the Datum Minimum Distance"
                        MsgBox(sMsg, vbOKOnly, "Civil Site Design")
                        Return False
                    End If

                    If Val(txtdCrankingDistance2.Text) <= Val(txtdCrankingDistance1.Text) Then
                        sMsg = "Error. Cranking Distance 2 must be greater than Cranking DIstance 1"
                        MsgBox(sMsg, vbOKOnly, "Civil Site Design")
                        Return False
                    End If

                    If Val(txtdCrankingDistance2.Text) <= 0.0001 Then
                        sMsg = "Error. Cranking Distance 2 must be greater than 0"
                        MsgBox(sMsg, vbOKOnly, "Civil Site Design")
                        Return False
                    End If

                    If Val(txtdCrankingDistance1.Text) <= 0.0001 Then
                        sMsg = "Error. Cranking Distance 1 must be greater than 0"
                        MsgBox(sMsg, vbOKOnly, "Civil Site Design")
                        Return False
                    End If
                End If

                distance = Val(txtDDatumMinimumClearance.Text)
                ' A negative clearance also falls into the under-0.0001 branch above, so it is
                ' rejected only here, after the cranking reset.
                If distance < 0 Then
                    sMsg = "Error. Datum Minimum Distance must be > 0"
                    MsgBox(sMsg, vbOKOnly, "Civil Site Design")
                    Return False
                End If
            End With
        End If 'plottype xsect

        If Trim(cboTextLayer.Text) = "" Then
            MsgBox("Error. Layer for Datum Text is invalid", vbOKOnly, "Civil Site Design")
            Return False
        End If

        If Trim(cboTextStyle.Text) = "" Then
            MsgBox("Error. Style for Datum Text is invalid", vbOKOnly, "Civil Site Design")
            Return False
        End If

        ' Layers, style and datum settings are required for every plot type, not only cross
        ' sections.
        If Trim(cboBasicLineWorkLayer.Text) = "" Then
            MsgBox("Error. Layer for Linework is invalid", vbOKOnly, "Civil Site Design")
            Return False
        End If
        If Trim(cboDatumPosition.Text) = "" Then
            MsgBox("Error. Please set Datum Selection", vbOKOnly, "Civil Site Design")
            Return False
        End If
        If Trim(cboDatumJustify.Text) = "" Then
            MsgBox("Error. Please set Datum Position", vbOKOnly, "Civil Site Design")
            Return False
        End If
        If plotType = "XSect" Then
            ' Right minus left must be at least 0.1. For example, left -10 and right 10 pass with
            ' 20, while equal values fail, and so does right below left.
            If Val(txtdRightLines.Text) - Val(txtdLeftLines.Text) < 0.1 Then
                MsgBox("Error. Widths and Text Tab.  Left and Right Lines values are the same.", vbOKOnly, "Civil Site Design")
                Return False
            End If

            If Val(txtdRightText.Text) - Val(txtDLeftText.Text) < 0.1 Then
                MsgBox("Error. Widths and Text Tab.  Left and Right Text values are the same.", vbOKOnly, "Civil Site Design")
                Return False
            End If
        End If

        'on Grid TAB;

        If chkEnableGrid.Checked = True Then

            ' Grid settings are checked only when the grid is enabled, matching the grid tabs that
            ' are shown only then. A True result from either helper ends the check. The order is
            ' major vertical, minor vertical, major horizontal, minor horizontal.
            If comboIsBlank(cboTickLayerVM, "Major Vertical Tick Layer is blank") = True Then Return False
            If textValueIsZero(txtdIntervalVM, "Major Vertical Grid Interval is Zero") = True Then Return False
            If comboIsBlank(cboGridLineLayerVM, "Major Vertical Grid Line Layer is blank") = True Then Return False
            If comboIsBlank(cboTextLayerVM, "Major Vertical Text Layer is blank") = True Then Return False
            If comboIsBlank(cboTextStyleVM, "Major Vertical Text Style is blank") = True Then Return False
            If textValueIsZero(txtdTextSizeVM, "Major Vertical Text size is Zero") = True Then Return False


            If comboIsBlank(cboTickLayerVS, "Minor Vertical Tick Layer is blank") = True Then Return False
            If textValueIsZero(txtdIntervalVS, "Minor Vertical Grid Interval is Zero") = True Then Return False
            If comboIsBlank(cboGridLineLayerVS, "Minor Vertical Grid Line Layer is blank") = True Then Return False
            If comboIsBlank(cboTextLayerVS, "Minor Vertical Text Layer is blank") = True Then Return False
            If comboIsBlank(cboTextStyleVS, "Minor Vertical Text Style is blank") = True Then Return False
            If textValueIsZero(txtdTextSizeVS, "Minor Vertical Text size is Zero") = True Then Return False


            If comboIsBlank(cboTickLayerHM, "Major Horizontal Tick Layer is blank") = True Then Return False
            If textValueIsZero(txtdIntervalHM, "Major Horizontal Grid Interval is Zero") = True Then Return False
            If comboIsBlank(cboGridLineLayerHM, "Major Horizontal Grid Line Layer is blank") = True Then Return False
            If comboIsBlank(cboTextLayerHM, "Major Horizontal Text Layer is blank") = True Then Return False
            If comboIsBlank(cboTextStyleHM, "Major Horizontal Text Style is blank") = True Then Return False
            If textValueIsZero(txtdTextSizeHM, "Major Horizontal Text size is Zero") = True Then Return False


            If comboIsBlank(cboTickLayerHS, "Minor Horizontal Tick Layer is blank") = True Then Return False
            If textValueIsZero(txtdIntervalHS, "Minor Horizontal Grid Interval is Zero") = True Then Return False
            If comboIsBlank(cboGridLineLayerHS, "Minor Horizontal Grid Line Layer is blank") = True Then Return False
            If comboIsBlank(cboTextLayerHS, "Minor Horizontal Text Layer is blank") = True Then Return False
            If comboIsBlank(cboTextStyleHS, "Minor Horizontal Text Style is blank") = True Then Return False
            If textValueIsZero(txtdTextSizeHS, "Minor Horizontal Text size is Zero") = True Then Return False
        End If

        Return True


    End Function


End Class

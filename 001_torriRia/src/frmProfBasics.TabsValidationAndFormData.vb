Option Compare Text

Partial Public Class frmProfBasics
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' writeToForm and ReadFromForm copy these two offsets and cboTextJustification to and from the
    ''' fields of passedInClass.data with the same names, so renaming one of these controls means
    ''' renaming both of its assignments.
    ''' </summary>
    Public WithEvents txtdYOffset As System.Windows.Forms.TextBox
    Public WithEvents txtdXOffset As System.Windows.Forms.TextBox
    Public WithEvents Label94 As System.Windows.Forms.Label
    Public WithEvents Label93 As System.Windows.Forms.Label
    Public WithEvents cboTextJustification As System.Windows.Forms.ComboBox
    Public WithEvents Label92 As System.Windows.Forms.Label


    Private Sub frmProfBasics_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Capture every tab page in designer order before anything is removed, because tabdisplay
        ' rebuilds the tab control only from this list.
        If listoftabs Is Nothing Then saveTabs()

        ' The title block list is built and put into cboTitleBlock on every load, before
        ' writeToForm sets the saved title block text.
        Dim reader As New clsTitleBlockReader
        reader.ReadTitleBlocks()
        reader.fillCombo(cboTitleBlock)

        ' layerlist is declared without a value and is read right after the call, so
        ' getLayerlistComboARDColours must assign it, or ToArray fails with a null reference.
        Dim layerlist As List(Of String)
        Call getLayerlistComboARDColours(layerlist)
        ' One list fills the datum text, linework and title block layer combos, and each AddRange
        ' gets its own array from ToArray.
        cboTextLayer.Items.AddRange(layerlist.ToArray)
        cboBasicLineWorkLayer.Items.AddRange(layerlist.ToArray)
        cboTitleBlockLayer.Items.AddRange(layerlist.ToArray)

        ' Everything in this block runs before writeToForm, so the combos already hold their items
        ' when the saved layer and style names are set as their text.
        With zdat
            .myFonts.fontsAddToCombo(cboTextStyle)

            ' Each grid group gets a grid line, tick and text layer combo and a text style combo,
            ' in the order HM, HS, VM, VS. The checkForm messages call VM and VS major and minor
            ' vertical, and HM and HS major and minor horizontal.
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

            ' The heading and figures layers and the default plot line layer use the same layer
            ' fill as the grid combos, not layerlist.
            fillComboWithLayers(cboHeadingLayer)

            fillComboWithLayers(cboFiguresLayer)
            fillComboWithLayers(cboPlotLineLayerDefault)

            .myFonts.fontsAddToCombo(cboHeadingTextStyle)
            .myFonts.fontsAddToCombo(cboFiguresStyle)

            ' Option Compare Text makes this comparison, and the plotType = "XSect" tests,
            ' case-insensitive.
            If .myDefaults.mUnits = "Imperial" Then
                ' Imperial units swap the free-text scale boxes for scale combos. For cross
                ' sections, checkForm then reads the combos through workoutscale and otherwise
                ' reads the text boxes, so the hidden pair is never checked.
                txtIHorScale.Visible = False
                txtIVerticalScale.Visible = False
                ' Both scale combos are filled the same way, so the horizontal and vertical scales
                ' offer the same list.
                Call fillImperialScales(cboHorScale)
                Call fillImperialScales(cboVertScale)
                cboHorScale.Visible = True
                cboVertScale.Visible = True
                ' The scale combos take the left position of the hidden imperial text boxes, so
                ' either input appears in the same place.
                cboHorScale.Left = txtIHorScale.Left
                cboVertScale.Left = txtIVerticalScale.Left
            Else
                ' In the metric branch the scale combos are only hidden; writeToForm still fills
                ' them and ReadFromForm still stores their text.
                txtIHorScale.Visible = True
                txtIVerticalScale.Visible = True
                cboHorScale.Visible = False
                cboVertScale.Visible = False
            End If
        End With ' zdat

        ' writeToForm sets formLoading to True, so the check box and combo handlers raised by its
        ' assignments exit early instead of rebuilding tabs or changing visibility.
        Call writeToForm()

        ' The tabs are set up after writeToForm because tabdisplay reads chkEnableGrid, which only
        ' now holds the saved grid setting.
        setuptabsforsections()
        ' formLoading stays True while writeToForm fills the controls and turns False before
        ' showwidthboxes and showTitleBlockControls run.
        formLoading = False
        ' These two run by hand here because their handlers were silenced during loading; they set
        ' the width and title block controls to match the loaded values.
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

    ''' <summary>
    ''' Only tabdisplay runs here, so GroupBox6 is hidden for any plotType other than "XSect" and
    ''' left as it is for cross sections, while setuptabsforProfiles always hides it.
    ''' </summary>
    Sub setuptabsforsections()
        'should be only one stage layouts tabs
        Call tabdisplay()


    End Sub

    ''' <summary>
    ''' This must run while every designer page is still in TabControl1. If it ran after tabdisplay
    ''' had dropped the grid pages, it would save the shorter set, and those pages could not be
    ''' shown again.
    ''' </summary>
    Sub saveTabs()
        'for then adding and subtracting them to the tab control
        listoftabs = New List(Of TabPage)
        ' The pages keep the order they have in the tab control, and tabdisplay relies on that
        ' order when it leaves out the last three.
        For Each tab As TabPage In TabControl1.TabPages
            listoftabs.Add(tab)
        Next
    End Sub

    Sub tabdisplay()
        'this code is now supposed to work to keep track of which tabs are displayed and how many
        ' Callers may set the tabs up before Load, so the designer's pages are saved here first.
        If listoftabs Is Nothing Then saveTabs()


        ' Pages are removed from the end so each RemoveAt index stays valid. The TabPage objects
        ' live on in listoftabs and are added back below.
        For idx As Integer = TabControl1.TabPages.Count - 1 To 0 Step -1
            TabControl1.TabPages.RemoveAt(idx)
        Next

        ' Both branches re-add the pages in saved order, so the visible tabs always follow
        ' designer order, whatever was shown before.
        If chkEnableGrid.Checked = True Then
            For idx As Integer = 0 To listoftabs.Count - 1
                TabControl1.TabPages.Add(listoftabs(idx))
            Next
        Else
            ' With the grid off, the loop stops at Count - 4 and leaves out the last three saved
            ' pages. For example, 8 pages add indices 0 to 4. The grid tabs must therefore stay
            ' the last three in designer order.
            For idx As Integer = 0 To listoftabs.Count - 4
                ' If listoftabs holds three pages or fewer, the upper bound falls below zero and
                ' no page is added at all.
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

        ' Profiles lose GroupBox6 whatever plotType holds, after tabdisplay has already applied
        ' its own plotType test.
        GroupBox6.Visible = False

    End Sub


    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        ' checkForm returns True when everything passes, so cancel is True for a valid form and
        ' False once a message has already been shown.
        Dim cancel As Boolean = checkForm()
        ' A False result keeps the dialog open because DialogResult is left unset.
        If cancel = False Then
            Exit Sub
        End If
        ' This handler only checks and closes. It does not call ReadFromForm, so this click alone
        ' does not update passedInClass.data.
        DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        ' Cancel skips checkForm, so the dialog can close with invalid entries still in the
        ' controls.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub


    ''' <summary>
    ''' Returns True only when every check passes. On the first failure it shows one message and
    ''' returns False, so later fields are not checked.
    ''' </summary>
    Function checkForm() As Boolean

        'this just checks some values that the program itself while requiring. ie any text that can't be misspelled or mistyped!

        If plotType = "XSect" Then
            ' sMsg carries only the messages of the cranking and clearance checks; the other
            ' checks pass their text to MsgBox directly.
            Dim sMsg As String

            Dim hscaledouble As Double
            Dim vscaledouble As Double

            Dim distance As Double

            With zdat
                ' The minimum band height depends on the units: 0.1 for Imperial and 1 otherwise.
                ' Val reads only the leading number, so "0.05" fails in Imperial, and "abc" gives
                ' 0 and fails under both.
                If .myDefaults.mUnits = "Imperial" Then
                    'no point continuing if badheights and scales are going to break things
                    If Val(txtDDefaultBandHeight.Text) < 0.1 Then
                        MsgBox("Error. Default Band Height is invalid", vbOKOnly, "Civil Site Design")
                        Return False
                    End If

                    ' Blank scale text is caught here, with its own message, before workoutscale
                    ' sees it.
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


                ' Val of the clearance box decides which branch runs; for example "0" or a blank
                ' box gives 0 and takes the reset branch.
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

                    ' The checks run in a fixed order, so the first rule that fails picks the
                    ' message. With clearance 5, distance 1 = 0 and distance 2 = 3 pass the three
                    ' checks above and stop here.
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

        ' Trim makes text of only spaces count as blank. The datum text layer and style come from
        ' cboTextLayer and cboTextStyle, which ReadFromForm stores as cboDatumTextLayer and
        ' cboDatumTextStyle.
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
        ' The messages call cboDatumPosition the Datum Selection and cboDatumJustify the Datum
        ' Position, so keep that swap in mind when matching a message to its control.
        If Trim(cboDatumPosition.Text) = "" Then
            MsgBox("Error. Please set Datum Selection", vbOKOnly, "Civil Site Design")
            Return False
        End If
        If Trim(cboDatumJustify.Text) = "" Then
            MsgBox("Error. Please set Datum Position", vbOKOnly, "Civil Site Design")
            Return False
        End If
        ' These width checks run even when chkSymmetricWidth hides the left and right boxes, so
        ' the hidden values must still differ by at least 0.1.
        If plotType = "XSect" Then
            ' Right minus left must be at least 0.1. For example, left -10 and right 10 pass with
            ' 20, while equal values fail, and so does right below left.
            If Val(txtdRightLines.Text) - Val(txtdLeftLines.Text) < 0.1 Then
                MsgBox("Error. Widths and Text Tab.  Left and Right Lines values are the same.", vbOKOnly, "Civil Site Design")
                Return False
            End If

            ' The text widths follow the same rule; for example, left text -5 and right text -5.05
            ' give -0.05 and fail, as does any pair with right below left.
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


            ' The minor vertical group runs the same six checks as the major group, in the same
            ' order, on the VS controls.
            If comboIsBlank(cboTickLayerVS, "Minor Vertical Tick Layer is blank") = True Then Return False
            If textValueIsZero(txtdIntervalVS, "Minor Vertical Grid Interval is Zero") = True Then Return False
            If comboIsBlank(cboGridLineLayerVS, "Minor Vertical Grid Line Layer is blank") = True Then Return False
            If comboIsBlank(cboTextLayerVS, "Minor Vertical Text Layer is blank") = True Then Return False
            If comboIsBlank(cboTextStyleVS, "Minor Vertical Text Style is blank") = True Then Return False
            If textValueIsZero(txtdTextSizeVS, "Minor Vertical Text size is Zero") = True Then Return False


            ' The horizontal groups follow with the HM and then the HS controls, so a blank
            ' vertical entry is reported before any horizontal one.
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

        ' Reaching here means every check that applies has passed. For a plotType other than
        ' "XSect" with the grid off, only the five layer, style and datum checks ran.
        Return True


    End Function


    ''' <summary>
    ''' Copies the controls into passedInClass.data after OK. Numbers go through Val, check boxes
    ''' are stored as "1" or "0", and each clip option as 0 (none), 1 (existing) or 2 (highest).
    ''' </summary>
    Public Sub ReadFromForm()
        ' Val reads a period as the decimal separator and stops at the first character it cannot
        ' read, so "2.5m" is stored as 2.5 and a blank box as 0.
        With passedInClass.data
            ' The title block text is stored as typed, even when it is only spaces, which
            ' showTitleBlockControls treats as no title block.
            .cboTitleBlock = cboTitleBlock.Text
            .txtDBottomMargin = Val(txtDBottomMargin.Text)
            .txtDColumnSpacing = Val(txtDColumnSpacing.Text)
            .txtDLeftMargin = Val(txtDLeftMargin.Text)
            .txtDRightMargin = Val(txtDRightMargin.Text)
            .txtDRowClearance = Val(txtDRowClearance.Text)
            .txtDTopMargin = Val(txtDTopMargin.Text)
            ' Both forms of the scales are stored whatever the units: the text box values here as
            ' numbers, and cboHorScale and cboVertScale below as text.
            .txtIHorScale = Val(txtIHorScale.Text)
            .txtIVerticalScale = Val(txtIVerticalScale.Text)
            ' Decimal places, justification and position are stored as the combo text, not as an
            ' index.
            .cboDatumDecimalPlaces = cboDatumDecimalPlaces.Text
            .cboDatumJustify = cboDatumJustify.Text
            .cboDatumPosition = cboDatumPosition.Text
            ' Control and field names differ here: cboTextLayer and cboTextStyle fill
            ' cboDatumTextLayer and cboDatumTextStyle, and writeToForm reverses the same pairs.
            .cboDatumTextLayer = cboTextLayer.Text
            .cboDatumTextStyle = cboTextStyle.Text
            .chkDatumRemoveTrailingDecimal = readCheckBox01(chkDatumRemoveTrailingDecimal)
            .chkDatumRemoveTrailingZero = readCheckBox01(chkDatumRemoveTrailingZero)
            .chkUseFixedDatum = readCheckBox01(chkUseFixedDatum)
            .txtDDatumMinimumClearance = Val(txtDDatumMinimumClearance.Text)
            .txtDDatumRounding = Val(txtDDatumRounding.Text)
            .txtDDatumTextHeight = Val(txtDDatumTextHeight.Text)
            .txtDFixedDatumLevel = Val(txtDFixedDatumLevel.Text)
            .txtSDatumPrefix = txtSDatumPrefix.Text
            .txtSDatumSuffix = txtSDatumSuffix.Text
            .txtDDefaultBandHeight = Val(txtDDefaultBandHeight.Text)
            .cboBasicLineWorkLayer = cboBasicLineWorkLayer.Text
            .txtDDefaultHeight = Val(txtDDefaultHeight.Text)
            .txtDDefaultWidth = Val(txtDDefaultWidth.Text)
            .txtDFinalGap = Val(txtDFinalGap.Text)
            .cboSingleRows = cboSingleRows.Text
            .chkSingleLayout = readCheckBox01(chkSingleLayout)
            .cboTitleBlockLayer = cboTitleBlockLayer.Text
            .txtDTextAboveBelowOffset = Val(txtDTextAboveBelowOffset.Text)
            .txtDTextStartEndOffset = Val(txtDTextStartEndOffset.Text)
            .txtDDatumToGrade = Val(txtDDatumToGrade.Text)
            .txtDGradeToLength = Val(txtDGradeToLength.Text)
            ' These field names differ from their control names only in letter case, which Visual
            ' Basic ignores.
            .txtdLeftText = Val(txtDLeftText.Text)
            .txtdrighttext = Val(txtdRightText.Text)
            .txtdleftlines = Val(txtdLeftLines.Text)
            .txtdrightlines = Val(txtdRightLines.Text)
            .cboOffsetTextLocation = cboOffsetTextLocation.Text
            .cboHorScale = cboHorScale.Text
            .cboVertScale = cboVertScale.Text
            .chkSymmetricWidth = readCheckBox01(chkSymmetricWidth)
            .txtdsymmetricwidth = Val(txtdsymmetricwidth.Text)
            ' The cranking distances are read after checkForm may have reset distance 2 to "0.0",
            ' so with a clearance under 0.0001 distance 2 is stored as 0.
            .txtDCrankingDistance1 = Val(txtdCrankingDistance1.Text)
            .txtdCrankingDistance2 = Val(txtdCrankingDistance2.Text)
            .cboHeadingLayer = cboHeadingLayer.Text
            .cboHeadingTextStyle = cboHeadingTextStyle.Text
            .txtdHeadingHeight = Val(txtdHeadingHeight.Text)
            .cboFiguresLayer = cboFiguresLayer.Text
            .cboFiguresStyle = cboFiguresStyle.Text
            .txtdFiguresHeight = Val(txtdFiguresHeight.Text)
            .cboFiguresDecimal = cboFiguresDecimal.Text
            .cboPlotLineLayerDefault = cboPlotLineLayerDefault.Text
            .cboTextJustification = cboTextJustification.Text
            .txtdXOffset = Val(txtdXOffset.Text)
            .txtdYOffset = Val(txtdYOffset.Text)
            .chkFixedRowSpacing = readCheckBox01(chkFixedRowSpacing)
            .chkExplodeTitle = readCheckBox01(chkExplodeTitle)
            .chkEnableGrid = readCheckBox01(chkEnableGrid)
            .chkOmitBands = readCheckBox01(chkOmitBands)
            .chkOffsetsAbsolute = readCheckBox01(chkOffsetsAbsolute)
            .cboHorizontalGridLocation = cboHorizontalGridLocation.Text
            ' The four grid blocks set the same eleven fields, each block from the controls with
            ' its own suffix (HM, HS, VM, VS), and writeToForm mirrors them field for field.
            With .gridHM
                .cboTextRotate = cboTextRotateHM.Text
                .txtdtextyoffset = Val(txtdtextyoffsetHM.Text)
                .txtdtextxoffset = Val(txtdtextxoffsetHM.Text)
                .cboDecimals = cboDecimalsHM.Text
                .txtdTick = Val(txtdTickHM.Text)
                .cboTickLayer = cboTickLayerHM.Text
                .txtdInterval = Val(txtdIntervalHM.Text)
                .cboGridLineLayer = cboGridLineLayerHM.Text
                .cboTextLayer = cboTextLayerHM.Text
                .cboTextStyle = cboTextStyleHM.Text
                .txtdTextSize = Val(txtdTextSizeHM.Text)
            End With
            With .gridHS
                .cboTextRotate = cboTextRotateHS.Text
                .txtdtextyoffset = Val(txtdtextyoffsetHS.Text)
                .txtdtextxoffset = Val(txtdtextxoffsetHS.Text)
                .cboDecimals = cboDecimalsHS.Text
                .txtdTick = Val(txtdTickHS.Text)
                .cboTickLayer = cboTickLayerHS.Text
                .txtdInterval = Val(txtdIntervalHS.Text)
                .cboGridLineLayer = cboGridLineLayerHS.Text
                .cboTextLayer = cboTextLayerHS.Text
                .cboTextStyle = cboTextStyleHS.Text
                .txtdTextSize = Val(txtdTextSizeHS.Text)
            End With
            With .gridVM
                .cboTextRotate = cboTextRotateVM.Text
                .txtdtextyoffset = Val(txtdtextyoffsetVM.Text)
                .txtdtextxoffset = Val(txtdtextxoffsetVM.Text)
                .cboDecimals = cboDecimalsVM.Text
                .txtdTick = Val(txtdTickVM.Text)
                .cboTickLayer = cboTickLayerVM.Text
                .txtdInterval = Val(txtdIntervalVM.Text)
                .cboGridLineLayer = cboGridLineLayerVM.Text
                .cboTextLayer = cboTextLayerVM.Text
                .cboTextStyle = cboTextStyleVM.Text
                .txtdTextSize = Val(txtdTextSizeVM.Text)
            End With
            With .gridVS
                .cboTextRotate = cboTextRotateVS.Text
                .txtdtextyoffset = Val(txtdtextyoffsetVS.Text)
                .txtdtextxoffset = Val(txtdtextxoffsetVS.Text)
                .cboDecimals = cboDecimalsVS.Text
                .txtdTick = Val(txtdTickVS.Text)
                .cboTickLayer = cboTickLayerVS.Text
                .txtdInterval = Val(txtdIntervalVS.Text)
                .cboGridLineLayer = cboGridLineLayerVS.Text
                .cboTextLayer = cboTextLayerVS.Text
                .cboTextStyle = cboTextStyleVS.Text
                .txtdTextSize = Val(txtdTextSizeVS.Text)
            End With
            ' gridpad holds the borders, the pads, two omit flags and the two clip choices. The
            ' clip choices are the only values in it stored as codes.
            With .gridpad
                .txtdGridBorderRight = Val(txtdGridBorderRight.Text)
                .txtdGridBorderLeft = Val(txtdGridBorderLeft.Text)
                .txtdGridBorderBelowLowest = Val(txtdGridBorderBelowLowest.Text)
                .txtdGridBorderAboveHighest = Val(txtdGridBorderAboveHighest.Text)
                .txtdGridPadRight = Val(txtdGridPadRight.Text)
                .txtdGridPadLeft = Val(txtdGridPadLeft.Text)
                .txtdGridPadBelowLowest = Val(txtdGridPadBelowLowest.Text)
                .txtDGridPadAboveHighest = Val(txtDGridPadAboveHighest.Text)
                .chkVOmitGridInPaddedRegion = readCheckBox01(chkVOmitGridInPaddedRegion)
                .chkHOmitGridInPaddedRegion = readCheckBox01(chkHOmitGridInPaddedRegion)
                ' Existing is tested before Highest, and with neither checked the code falls to 0;
                ' for example, optVNoClipping checked, or no option checked, both give 0.
                If optVClipToExisting.Checked Then .optVerticalClip = 1 Else If optVClipToHighest.Checked Then .optVerticalClip = 2 Else .optVerticalClip = 0
                If optHClipToExisting.Checked Then .optHorizontalClip = 1 Else If optHClipToHighest.Checked Then .optHorizontalClip = 2 Else .optHorizontalClip = 0
            End With
        End With
    End Sub

    ''' <summary>
    ''' Fills the controls from passedInClass.data. Load calls it after the combos are filled, and
    ''' formLoading keeps the check box handlers quiet meanwhile.
    ''' </summary>
    Public Sub writeToForm()
        ' formLoading is set here but never reset in this method. Load turns it False afterwards,
        ' so any other caller must reset it too before the check box and title block handlers act
        ' again.
        formLoading = True
        With passedInClass.data
            ' With formLoading True, a SelectedIndexChanged raised here on cboTitleBlock reaches
            ' showTitleBlockControls, which exits at once.
            cboTitleBlock.Text = .cboTitleBlock
            ' Each distance goes through fPbFormat with the arguments 10 and 3, and Trim removes
            ' any spaces around the result before it goes into the box.
            txtDBottomMargin.Text = Trim(myUtility.fPbFormat((.txtDBottomMargin), 10, 3))
            txtDColumnSpacing.Text = Trim(myUtility.fPbFormat((.txtDColumnSpacing), 10, 3))
            txtDLeftMargin.Text = Trim(myUtility.fPbFormat((.txtDLeftMargin), 10, 3))
            txtDRightMargin.Text = Trim(myUtility.fPbFormat((.txtDRightMargin), 10, 3))
            txtDRowClearance.Text = Trim(myUtility.fPbFormat((.txtDRowClearance), 10, 3))
            txtDTopMargin.Text = Trim(myUtility.fPbFormat((.txtDTopMargin), 10, 3))
            ' The scale boxes use CStr instead of fPbFormat, so the number is shown without the
            ' formatting applied to the distances.
            txtIHorScale.Text = CStr(.txtIHorScale)
            txtIVerticalScale.Text = CStr(.txtIVerticalScale)
            cboDatumDecimalPlaces.Text = .cboDatumDecimalPlaces
            cboDatumJustify.Text = .cboDatumJustify
            cboDatumPosition.Text = .cboDatumPosition
            cboTextLayer.Text = .cboDatumTextLayer
            cboTextStyle.Text = .cboDatumTextStyle
            ' SetCheckBox01 takes the stored value first and the check box second; on the
            ' ReadFromForm side, readCheckBox01 takes only the box.
            SetCheckBox01(.chkDatumRemoveTrailingDecimal, chkDatumRemoveTrailingDecimal)
            SetCheckBox01(.chkDatumRemoveTrailingZero, chkDatumRemoveTrailingZero)
            SetCheckBox01(.chkUseFixedDatum, chkUseFixedDatum)
            txtDDatumMinimumClearance.Text = Trim(myUtility.fPbFormat((.txtDDatumMinimumClearance), 10, 3))
            txtDDatumRounding.Text = Trim(myUtility.fPbFormat((.txtDDatumRounding), 10, 3))
            txtDDatumTextHeight.Text = Trim(myUtility.fPbFormat((.txtDDatumTextHeight), 10, 3))
            txtDFixedDatumLevel.Text = Trim(myUtility.fPbFormat((.txtDFixedDatumLevel), 10, 3))
            txtSDatumPrefix.Text = .txtSDatumPrefix
            txtSDatumSuffix.Text = .txtSDatumSuffix
            txtDDefaultBandHeight.Text = Trim(myUtility.fPbFormat((.txtDDefaultBandHeight), 10, 3))
            cboBasicLineWorkLayer.Text = .cboBasicLineWorkLayer
            txtDDefaultHeight.Text = Trim(myUtility.fPbFormat((.txtDDefaultHeight), 10, 3))
            txtDDefaultWidth.Text = Trim(myUtility.fPbFormat((.txtDDefaultWidth), 10, 3))
            txtDFinalGap.Text = Trim(myUtility.fPbFormat((.txtDFinalGap), 10, 3))
            cboSingleRows.Text = .cboSingleRows
            SetCheckBox01(.chkSingleLayout, chkSingleLayout)
            cboTitleBlockLayer.Text = .cboTitleBlockLayer
            txtDTextAboveBelowOffset.Text = Trim(myUtility.fPbFormat((.txtDTextAboveBelowOffset), 10, 3))
            txtDTextStartEndOffset.Text = Trim(myUtility.fPbFormat((.txtDTextStartEndOffset), 10, 3))
            txtDDatumToGrade.Text = Trim(myUtility.fPbFormat((.txtDDatumToGrade), 10, 3))
            txtDGradeToLength.Text = Trim(myUtility.fPbFormat((.txtDGradeToLength), 10, 3))
            txtDLeftText.Text = Trim(myUtility.fPbFormat((.txtdLeftText), 10, 3))
            txtdRightText.Text = Trim(myUtility.fPbFormat((.txtdrighttext), 10, 3))
            txtdLeftLines.Text = Trim(myUtility.fPbFormat((.txtdleftlines), 10, 3))
            txtdRightLines.Text = Trim(myUtility.fPbFormat((.txtdrightlines), 10, 3))
            cboOffsetTextLocation.Text = .cboOffsetTextLocation
            cboHorScale.Text = .cboHorScale
            cboVertScale.Text = .cboVertScale
            ' Setting chkSymmetricWidth raises CheckedChanged, which exits while formLoading is
            ' True; Load then calls showwidthboxes to match the boxes to it.
            SetCheckBox01(.chkSymmetricWidth, chkSymmetricWidth)
            txtdsymmetricwidth.Text = Trim(myUtility.fPbFormat((.txtdsymmetricwidth), 10, 3))
            txtdCrankingDistance1.Text = Trim(myUtility.fPbFormat((.txtDCrankingDistance1), 10, 3))
            txtdCrankingDistance2.Text = Trim(myUtility.fPbFormat((.txtdCrankingDistance2), 10, 3))
            cboHeadingLayer.Text = .cboHeadingLayer
            cboHeadingTextStyle.Text = .cboHeadingTextStyle
            txtdHeadingHeight.Text = Trim(myUtility.fPbFormat((.txtdHeadingHeight), 10, 3))
            cboFiguresLayer.Text = .cboFiguresLayer
            cboFiguresStyle.Text = .cboFiguresStyle
            txtdFiguresHeight.Text = Trim(myUtility.fPbFormat((.txtdFiguresHeight), 10, 3))
            cboFiguresDecimal.Text = .cboFiguresDecimal
            cboPlotLineLayerDefault.Text = .cboPlotLineLayerDefault
            cboTextJustification.Text = .cboTextJustification
            txtdXOffset.Text = Trim(myUtility.fPbFormat((.txtdXOffset), 10, 3))
            txtdYOffset.Text = Trim(myUtility.fPbFormat((.txtdYOffset), 10, 3))
            SetCheckBox01(.chkFixedRowSpacing, chkFixedRowSpacing)
            SetCheckBox01(.chkExplodeTitle, chkExplodeTitle)
            ' The chkEnableGrid handler skips setuptabsforsections while loading, so Load calls it
            ' right after writeToForm.
            SetCheckBox01(.chkEnableGrid, chkEnableGrid)
            SetCheckBox01(.chkOmitBands, chkOmitBands)
            SetCheckBox01(.chkOffsetsAbsolute, chkOffsetsAbsolute)
            cboHorizontalGridLocation.Text = .cboHorizontalGridLocation
            ' Each grid block writes back the same eleven fields that ReadFromForm reads, in the
            ' same order.
            With .gridHM
                cboTextRotateHM.Text = .cboTextRotate
                txtdtextyoffsetHM.Text = Trim(myUtility.fPbFormat((.txtdtextyoffset), 10, 3))
                txtdtextxoffsetHM.Text = Trim(myUtility.fPbFormat((.txtdtextxoffset), 10, 3))
                cboDecimalsHM.Text = .cboDecimals
                txtdTickHM.Text = Trim(myUtility.fPbFormat((.txtdTick), 10, 3))
                cboTickLayerHM.Text = .cboTickLayer
                txtdIntervalHM.Text = Trim(myUtility.fPbFormat((.txtdInterval), 10, 3))
                cboGridLineLayerHM.Text = .cboGridLineLayer
                cboTextLayerHM.Text = .cboTextLayer
                cboTextStyleHM.Text = .cboTextStyle
                txtdTextSizeHM.Text = Trim(myUtility.fPbFormat((.txtdTextSize), 10, 3))
            End With
            With .gridHS
                cboTextRotateHS.Text = .cboTextRotate
                txtdtextyoffsetHS.Text = Trim(myUtility.fPbFormat((.txtdtextyoffset), 10, 3))
                txtdtextxoffsetHS.Text = Trim(myUtility.fPbFormat((.txtdtextxoffset), 10, 3))
                cboDecimalsHS.Text = .cboDecimals
                txtdTickHS.Text = Trim(myUtility.fPbFormat((.txtdTick), 10, 3))
                cboTickLayerHS.Text = .cboTickLayer
                txtdIntervalHS.Text = Trim(myUtility.fPbFormat((.txtdInterval), 10, 3))
                cboGridLineLayerHS.Text = .cboGridLineLayer
                cboTextLayerHS.Text = .cboTextLayer
                cboTextStyleHS.Text = .cboTextStyle
                txtdTextSizeHS.Text = Trim(myUtility.fPbFormat((.txtdTextSize), 10, 3))
            End With
            With .gridVM
                cboTextRotateVM.Text = .cboTextRotate
                txtdtextyoffsetVM.Text = Trim(myUtility.fPbFormat((.txtdtextyoffset), 10, 3))
                txtdtextxoffsetVM.Text = Trim(myUtility.fPbFormat((.txtdtextxoffset), 10, 3))
                cboDecimalsVM.Text = .cboDecimals
                txtdTickVM.Text = Trim(myUtility.fPbFormat((.txtdTick), 10, 3))
                cboTickLayerVM.Text = .cboTickLayer
                txtdIntervalVM.Text = Trim(myUtility.fPbFormat((.txtdInterval), 10, 3))
                cboGridLineLayerVM.Text = .cboGridLineLayer
                cboTextLayerVM.Text = .cboTextLayer
                cboTextStyleVM.Text = .cboTextStyle
                txtdTextSizeVM.Text = Trim(myUtility.fPbFormat((.txtdTextSize), 10, 3))
            End With
            With .gridVS
                cboTextRotateVS.Text = .cboTextRotate
                txtdtextyoffsetVS.Text = Trim(myUtility.fPbFormat((.txtdtextyoffset), 10, 3))
                txtdtextxoffsetVS.Text = Trim(myUtility.fPbFormat((.txtdtextxoffset), 10, 3))
                cboDecimalsVS.Text = .cboDecimals
                txtdTickVS.Text = Trim(myUtility.fPbFormat((.txtdTick), 10, 3))
                cboTickLayerVS.Text = .cboTickLayer
                txtdIntervalVS.Text = Trim(myUtility.fPbFormat((.txtdInterval), 10, 3))
                cboGridLineLayerVS.Text = .cboGridLineLayer
                cboTextLayerVS.Text = .cboTextLayer
                cboTextStyleVS.Text = .cboTextStyle
                txtdTextSizeVS.Text = Trim(myUtility.fPbFormat((.txtdTextSize), 10, 3))
            End With
            With .gridpad
                txtdGridBorderRight.Text = Trim(myUtility.fPbFormat((.txtdGridBorderRight), 10, 3))
                txtdGridBorderLeft.Text = Trim(myUtility.fPbFormat((.txtdGridBorderLeft), 10, 3))
                txtdGridBorderBelowLowest.Text = Trim(myUtility.fPbFormat((.txtdGridBorderBelowLowest), 10, 3))
                txtdGridBorderAboveHighest.Text = Trim(myUtility.fPbFormat((.txtdGridBorderAboveHighest), 10, 3))
                txtdGridPadRight.Text = Trim(myUtility.fPbFormat((.txtdGridPadRight), 10, 3))
                txtdGridPadLeft.Text = Trim(myUtility.fPbFormat((.txtdGridPadLeft), 10, 3))
                txtdGridPadBelowLowest.Text = Trim(myUtility.fPbFormat((.txtdGridPadBelowLowest), 10, 3))
                txtDGridPadAboveHighest.Text = Trim(myUtility.fPbFormat((.txtDGridPadAboveHighest), 10, 3))
                SetCheckBox01(.chkVOmitGridInPaddedRegion, chkVOmitGridInPaddedRegion)
                SetCheckBox01(.chkHOmitGridInPaddedRegion, chkHOmitGridInPaddedRegion)
                ' Each option is set from an equality test, so a stored value outside 0 to 2, such
                ' as 3, leaves all three unchecked, and ReadFromForm then stores 0.
                optVNoClipping.Checked = (.optVerticalClip = 0)
                optVClipToExisting.Checked = (.optVerticalClip = 1)
                optVClipToHighest.Checked = (.optVerticalClip = 2)
                ' The horizontal clip options follow the same rule, with optHNoClipping for 0,
                ' optHClipToExisting for 1 and optHClipToHighest for 2.
                optHNoClipping.Checked = (.optHorizontalClip = 0)
                optHClipToExisting.Checked = (.optHorizontalClip = 1)
                optHClipToHighest.Checked = (.optHorizontalClip = 2)
            End With
        End With
    End Sub

End Class

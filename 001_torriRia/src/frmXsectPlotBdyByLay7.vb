' Edits one settings object, passedInClass.data, by copying its values into the controls and back
' again. Load attaches the OK, Cancel and help handlers. The first Activated event fills the
' controls through writetoform. OK runs dataOK and sets both okFromForm flags only when every
' check passes, while Cancel clears them. Neither UserForm_Initialize, which fills the pick lists,
' nor readfromform is called from within this class. The data object reads and writes its five
' grids through its own paired methods.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Public Class frmXsectPlotBdyByLay7
    ''' <summary>
    ''' Must be set before the form is first activated, because writetoform reads passedInClass.data
    ''' at that point.
    ''' </summary>
    Public passedInClass As clsXsectPlotBdyByLay7
    Dim tabpages As List(Of TabPage)
    Public roadName As String
    ''' <summary>
    ''' Set to True only by OK after dataOK passes, and to False by Cancel. Closing the form any
    ''' other way leaves it unchanged.
    ''' </summary>
    Public okFromForm As Boolean 'clear it before opening form
    ''' <summary>
    ''' True only while UserForm_Initialize fills the combo lists.
    ''' </summary>
    Dim initialising As Boolean
    ''' <summary>
    ''' Only goes from 0 to 1, because it is increased only while it is 0. This makes the first
    ''' activation the only one that runs writetoform.
    ''' </summary>
    Dim formActivated As Integer 'number of times form has been activated since starting

    Private Sub frmXsectPlotBdyByLay7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' Copies every stored value into its control. Numeric fields go through Val(CStr(...)) and the
    ''' pattern "########.000", so 12.3456 shows as "12.346" and a non-numeric value shows as
    ''' ".000".
    ''' </summary>
    Sub writetoform()
        Dim data As clsXsectPlotBdyByLay7Data = passedInClass.data

        With data
            cboSelectLayer.Text = .cboSelectLayer
            txtDMaximumOffset.Text = Trim(Format(Val(CStr(.txtDMaximumOffset)), "########.000"))
            ' Codes 1, 2 and 3 pick the Closest, Furthest and All buttons. Any other value leaves
            ' the buttons as designed.
            If .optPointRange = 1 Then optClosest.Checked = True
            If .optPointRange = 2 Then optFurthest.Checked = True
            If .optPointRange = 3 Then optAll.Checked = True
            cboMainSurface.Text = .cboMainSurface
            cboAlternateSurface.Text = .cboAlternateSurface
            txtDDistAbove.Text = Trim(Format(Val(CStr(.txtDDistAbove)), "########.000"))
            txtDDistBelow.Text = Trim(Format(Val(CStr(.txtDDistBelow)), "########.000"))
            cboLineLayer.Text = .cboLineLayer
            txtText.Text = .txtText
            txtDHeight.Text = Trim(Format(Val(CStr(.txtDHeight)), "########.000"))
            cboTextFont.Text = .cboTextFont
            cboTextLayer.Text = .cboTextLayer
            txtDTextAngle.Text = Trim(Format(Val(CStr(.txtDTextAngle)), "########.000"))
            txtDXOffsetforText.Text = Trim(Format(Val(CStr(.txtDXOffsetforText)), "########.000"))
            txtDYOffsetForText.Text = Trim(Format(Val(CStr(.txtDYOffsetForText)), "########.000"))
            ' The check state goes through SetCheckBox01 here and comes back through
            ' readCheckBox01 in readfromform.
            SetCheckBox01(.chkAttachSymbol, chkAttachSymbol)
            cboSymbolName.Text = .cboSymbolName
            cboSymbolLayer.Text = .cboSymbolLayer
            txtDSymbolXOffset.Text = Trim(Format(Val(CStr(.txtDSymbolXOffset)), "########.000"))
            txtDSymbolYOffset.Text = Trim(Format(Val(CStr(.txtDSymbolYOffset)), "########.000"))
            txtSOffsetPrefix.Text = .txtSOffsetPrefix
            txtSLevelPrefix.Text = .txtSLevelPrefix
            cboDecimalsOffset.Text = .cboDecimalsOffset
            cboDecimalsLevel.Text = .cboDecimalsLevel
            cboTextVertical.Text = .cboTextVertical
            cboTextHorizontal.Text = .cboTextHorizontal

            ' Each grid is filled by the data object itself. readfromform calls the matching read
            ' methods in the same order.
            .writecodes(flexCodes)
            .writeAlignments(flexAlignments)
            .writelayers(flexLayers)
            .writeoffsets(flexOffsets)


            txtsfillsuffix.Text = .txtsfillsuffix
            txtsfillprefix.Text = .txtsfillprefix

            txtscutsuffix.Text = .txtscutsuffix
            txtscutprefix.Text = .txtscutprefix

            ' These three fields use myUtility.fPbFormat with 10 and 3 instead of the Format
            ' pattern. readfromform still parses them back with Val.
            txtdHeightDiffAdjustment.Text = Trim(myUtility.fPbFormat(.txtdHeightDiffAdjustment, 10, 3))
            cboFillSign.Text = .cboFillSign
            cboCutSign.Text = .cboCutSign
            cboHeightDiffSecond.Text = .cboHeightDiffSecond
            cboHtDiffFirst.Text = .cboHtDiffFirst
            cboHDiffDecimals.Text = .cboHDiffDecimals

            SetCheckBox01(.chkscalex, chkscalex)
            SetCheckBox01(.chkscaley, chkscaley)

            txtsdescription.Text = .txtsdescription
            txtdStartChain.Text = Trim(myUtility.fPbFormat(.txtdStartChain, 10, 3))
            txtdEndChain.Text = Trim(myUtility.fPbFormat(.txtdEndChain, 10, 3))
            .writestack(flexStacking)
        End With
    End Sub
    ''' <summary>
    ''' Copies the controls back into the data object, the reverse of writetoform. Numbers come back
    ''' through Val, so "12.5m" is stored as 12.5 and "abc" as 0.
    ''' </summary>
    Sub readfromform()
        Dim data As clsXsectPlotBdyByLay7Data = passedInClass.data

        With data
            .cboSelectLayer = cboSelectLayer.Text
            .txtDMaximumOffset = Val(txtDMaximumOffset.Text)
            ' If no option button is checked, optPointRange keeps its previous value.
            If optClosest.Checked = True Then .optPointRange = 1
            If optFurthest.Checked = True Then .optPointRange = 2
            If optAll.Checked = True Then .optPointRange = 3
            .cboMainSurface = cboMainSurface.Text
            .cboAlternateSurface = cboAlternateSurface.Text
            .txtDDistAbove = Val(txtDDistAbove.Text)
            .txtDDistBelow = Val(txtDDistBelow.Text)
            .cboLineLayer = cboLineLayer.Text
            .txtText = txtText.Text
            .txtDHeight = Val(txtDHeight.Text)
            .cboTextFont = cboTextFont.Text
            .cboTextLayer = cboTextLayer.Text
            .txtDTextAngle = Val(txtDTextAngle.Text)
            .txtDXOffsetforText = Val(txtDXOffsetforText.Text)
            .txtDYOffsetForText = Val(txtDYOffsetForText.Text)
            .chkAttachSymbol = readCheckBox01(chkAttachSymbol)
            .cboSymbolName = cboSymbolName.Text
            .cboSymbolLayer = cboSymbolLayer.Text
            .txtDSymbolXOffset = Val(txtDSymbolXOffset.Text)
            .txtDSymbolYOffset = Val(txtDSymbolYOffset.Text)
            .txtSOffsetPrefix = txtSOffsetPrefix.Text
            .txtSLevelPrefix = txtSLevelPrefix.Text
            .cboDecimalsOffset = cboDecimalsOffset.Text
            .cboDecimalsLevel = cboDecimalsLevel.Text
            .cboTextVertical = cboTextVertical.Text
            .cboTextHorizontal = cboTextHorizontal.Text
            .readcodes(flexCodes)
            .readalignments(flexAlignments)
            .readlayers(flexLayers)
            .readoffsets(flexOffsets)

            ' These fill, cut, sign and decimal values are trimmed. Earlier text fields such as
            ' txtText keep any leading or trailing spaces.
            .txtsfillsuffix = Trim(txtsfillsuffix.Text)
            .txtsfillprefix = Trim(txtsfillprefix.Text)

            .txtscutsuffix = Trim(txtscutsuffix.Text)
            .txtscutprefix = Trim(txtscutprefix.Text)

            .txtdHeightDiffAdjustment = Val(txtdHeightDiffAdjustment.Text)
            .cboFillSign = Trim(cboFillSign.Text)
            .cboCutSign = Trim(cboCutSign.Text)
            .cboHeightDiffSecond = Trim(cboHeightDiffSecond.Text)
            .cboHtDiffFirst = Trim(cboHtDiffFirst.Text)
            .cboHDiffDecimals = Trim(cboHDiffDecimals.Text)

            .chkscalex = readCheckBox01(chkscalex)
            .chkscaley = readCheckBox01(chkscaley)

            .txtsdescription = txtsdescription.Text
            ' Every "|" in the description becomes "-", so "A|B" is stored as "A-B" and the stored
            ' description never contains a pipe.
            .txtsdescription = Replace(.txtsdescription, "|", "-")
            .txtdStartChain = Val(txtdStartChain.Text)
            .txtdEndChain = Val(txtdEndChain.Text)
            .readstack(flexStacking)

        End With
    End Sub


    ''' <summary>
    ''' Attached in AddHandlers, not through Handles. It clears both the global gPb flag and the
    ''' form's own flag, then closes a modal dialog with Cancel.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        gPb.okFromForm = False
        okFromForm = False
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' If validation fails, the form stays open with its message shown, and neither flag nor
    ''' DialogResult changes.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        If dataOK() = False Then Exit Sub
        gPb.okFromForm = True
        okFromForm = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Runs its checks in a fixed order and returns False at the first failure after one message,
    ''' so only one problem is reported per click. For example, a maximum offset of 0.05 is reported
    ''' even when the line layer is also blank. It returns True only when every check passes.
    ''' </summary>
    Function dataOK() As Boolean
        dataOK = False

        ' Values below 0.1 are rejected, and 0.1 itself is accepted. Non-numeric text counts as 0,
        ' so it fails too.
        If Val(txtDMaximumOffset.Text) < 0.1 Then
            MsgBox("Please specify a maximum offset > 0.1", MsgBoxStyle.OkOnly, "Civil Site Design")
            Exit Function
        End If

        Dim m As String


        If Trim(cboLineLayer.Text) = "" Then
            m = GETTEXT(5049, "Please specify a Line Layer")
            MsgBox(m, MsgBoxStyle.OkOnly, "Civil Site Design")
            Exit Function
        End If

        If Trim(cboMainSurface.Text) = "" Then
            m = GETTEXT(5050, "Please specify a Main Surface")
            MsgBox(m, MsgBoxStyle.OkOnly, "Civil Site Design")
            Exit Function
        End If

        ' Symbol name and symbol layer are required only when Attach Symbol is ticked. Otherwise
        ' they may stay blank.
        If chkAttachSymbol.Checked = True Then
            If Trim(cboSymbolName.Text) = "" Then
                m = GETTEXT(5051, "Please specify a symbol")
                MsgBox(m, MsgBoxStyle.OkOnly, "Civil Site Design")
                Exit Function
            End If
            If Trim(cboSymbolLayer.Text) = "" Then
                m = GETTEXT(5052, "Please specify a symbol layer")
                MsgBox(m, MsgBoxStyle.OkOnly, "Civil Site Design")
                Exit Function
            End If

        End If

        ' Height, font and layer are checked only when some text is entered. A height of 0, or
        ' text that Val reads as 0, is rejected.
        If Trim(txtText.Text) <> "" Then
            On Error Resume Next
            If Val(txtDHeight.Text) = 0 Then
                m = GETTEXT(5053, "Please specify a text height")
                MsgBox(m, MsgBoxStyle.OkOnly, "Civil Site Design")
                Exit Function
            ElseIf Trim(cboTextFont.Text) = "" Then
                m = GETTEXT(5054, "Please specify a Text Font")
                MsgBox(m, MsgBoxStyle.OkOnly, "Civil Site Design")
                Exit Function
            ElseIf Trim(cboTextLayer.Text) = "" Then
                m = GETTEXT(5055, "Please specify a Text Layer")
                MsgBox(m, MsgBoxStyle.OkOnly, "Civil Site Design")
                Exit Function
            End If
        End If

        ' This fails only when both distances are zero. Above 0 with below 1.5 passes, and
        ' negative values are not rejected.
        If Val(txtDDistAbove.Text) = 0 And Val(txtDDistBelow.Text) = 0 Then
            m = GETTEXT(5056, "Please specify a Distance Above/Below")
            MsgBox(m, MsgBoxStyle.OkOnly, "Civil Site Design")
            Exit Function
        End If

        Return True
    End Function

    Private Sub UserForm_Click()

    End Sub

    ''' <summary>
    ''' Sets each caption from GETTEXT with a numeric id and an English default.
    ''' belvetecTrans.evaluateForm runs last, over the captions set here.
    ''' </summary>
    Sub setUpCaptions()
        Me.Text = GETTEXT(5057, "Boundary Line By Layer")
        Label8.Text = GETTEXT(4682, "Main Surface")
        Label9.Text = GETTEXT(4683, "Alternate Surface")
        Label1.Text = GETTEXT(4684, "Line Distance Above")
        Label2.Text = GETTEXT(4685, "Line Distance Below")
        Label3.Text = GETTEXT(4686, "Layer")
        Frame3.Text = GETTEXT(4585, "Optional Text")
        Label10.Text = GETTEXT(4687, "Text")
        Label11.Text = GETTEXT(4665, "Text Height")
        Label12.Text = GETTEXT(4666, "Text Font")
        Label16.Text = GETTEXT(4667, "Text Layer")
        Label13.Text = GETTEXT(4688, "Text Angle")
        Frame2.Text = GETTEXT(4690, "Optional Symbol")
        Label4.Text = GETTEXT(4691, "Symbol Name")
        Label7.Text = GETTEXT(4693, "Symbol Layer")
        cmdOK.Text = GETTEXT(4694, "OK" + Chr(34))
        cmdCancel.Text = GETTEXT(4695, "Cancel" + Chr(34))
        chkAttachSymbol.Text = GETTEXT(4696, "Attach Symbol")
        Frame4.Text = GETTEXT(5058, "Layer and Offset Controls")
        Label20.Text = GETTEXT(5059, "Layer (edit and use * for wild card)")
        Label21.Text = GETTEXT(5060, "Maximum Offset")
        optClosest.Text = GETTEXT(5061, "Closest Points")
        optFurthest.Text = GETTEXT(5062, "Furthest Points")
        optAll.Text = GETTEXT(5063, "All Points")
        Frame1.Text = GETTEXT(4816, "Surface")
        Label18.Text = GETTEXT(5066, "Decimals for Offset")
        Label19.Text = GETTEXT(5068, "Decimals for Level")
        Label5.Text = GETTEXT(4601, "X Offset")
        Label17.Text = GETTEXT(4689, "Y Offset")
        Label14.Text = GETTEXT(5069, "X Offset")
        Label15.Text = GETTEXT(5070, "Y Offset")
        Label22.Text = GETTEXT(5071, "Text Origin Horizontal")
        Label23.Text = GETTEXT(4915, "Text Origin Vertical")

        belvetecTrans.evaluateForm(Me, True)

    End Sub


    ''' <summary>
    ''' Fills the combo lists and grid column lists that writetoform's values are shown against.
    ''' setUpCaptions runs after the lists are filled.
    ''' </summary>
    Sub UserForm_Initialize()
        Dim key As String
        Dim Tag As String
        Dim roadNumber As Integer
        Dim i As Short

        roadNumber = r.CurrentRoadNumber

        initialising = True

        cboTextVertical.Items.Add("Bottom")
        cboTextVertical.Items.Add("Middle")
        cboTextVertical.Items.Add("Top")

        cboTextHorizontal.Items.Add("Left")
        cboTextHorizontal.Items.Add("Middle")
        cboTextHorizontal.Items.Add("Right")

        ' The same layer list feeds the selection, text, line and symbol layer combos.
        fillComboWithLayers(cboSelectLayer)
        zdat.mysurface.fillComboBox(cboMainSurface, False)
        filldecimalsCombo(cboDecimalsLevel)
        filldecimalsCombo(cboDecimalsOffset)

        Dim codes As New List(Of String)
        roadBridge.codeListForARoad(roadName, codes)
        ' A blank first entry lets a code row be left empty.
        codes.Insert(0, " ")
        colComboList(flexCodes.Columns(0), codes)

        ' Both surface combos get the surfaces from zdat.mysurface first, with "[DESIGN]" and
        ' "[EXISTING]" added after them.
        key = "DESIGN"
        cboMainSurface.Items.Add("[" + key + "]")
        key = "EXISTING"
        cboMainSurface.Items.Add("[" + key + "]")

        zdat.mysurface.fillComboBox(cboAlternateSurface, False)

        key = "DESIGN"
        cboAlternateSurface.Items.Add("[" + key + "]")
        key = "EXISTING"
        cboAlternateSurface.Items.Add("[" + key + "]")

        zdat.myFonts.fontsAddToCombo(cboTextFont)
        fillComboWithLayers(cboTextLayer)
        fillComboWithLayers(cboLineLayer)
        fillComboWithLayers(cboSymbolLayer)

        ' Replaces any symbol list already held on the shared zdat object each time this runs.
        zdat.symbolList = New clsSymbolsSelect
        zdat.symbolList.fillCombo(cboSymbolName)

        setUpCaptions()


        ' The stacking grid's first column offers positions 1 to 4 and its second offers the label
        ' items, both with a blank choice first. The same list object is cleared and reused
        ' between the two columns.
        Dim l As New List(Of String)
        l.Add(" ")
        l.Add("1")
        l.Add("2")
        l.Add("3")
        l.Add("4")
        colComboList(flexStacking.Columns(0), l)
        l.Clear()
        l.Add(" ")
        l.Add("Offset")
        l.Add("Elevation")
        l.Add("Code")
        l.Add("Optional Text")
        colComboList(flexStacking.Columns(1), l)

        drawForm()

        initialising = False

        ' The form-number label is shown only when the shared default asks for it. Otherwise it
        ' keeps its designer visibility.
        If zdat.myDefaults.showFormNumber = True Then
            lblFormNumber.Visible = True
        End If

    End Sub
    Sub drawForm()

    End Sub
    ''' <summary>
    ''' Opens help using the form's Name as the key.
    ''' </summary>
    Private Sub CommandButton3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        helpSystem.runHelp(Me.Name)
    End Sub

    ''' <summary>
    ''' Activated fires each time the form regains focus. The counter keeps writetoform from running
    ''' again, which would overwrite the user's edits after returning from another window.
    ''' </summary>
    Private Sub frmXsectPlotBdyByLay_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If formActivated = 0 Then
            formActivated += 1
            writetoform()
        End If
    End Sub

    ''' <summary>
    ''' The buttons have no Handles clauses, so without AddHandlers the OK, Cancel and help buttons
    ''' do nothing. Another empty Load handler sits near the top of the class.
    ''' </summary>
    Private Sub frmXsectPlotBdyByLay_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        AddHandlers()
    End Sub
    Sub AddHandlers()
        AddHandler cmdCancel.Click, AddressOf cmdCancel_Click
        AddHandler cmdOK.Click, AddressOf cmdOK_Click
        AddHandler CommandButton3.Click, AddressOf CommandButton3_Click
    End Sub

    Private Sub flexStacking_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs)

    End Sub

    Private Sub flexStacking_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
        e.ThrowException = False
    End Sub


    Private Sub flexLayers_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexLayers.CellContentClick

    End Sub

    ''' <summary>
    ''' Handling DataError keeps the grid from showing its default error dialog, for example when a
    ''' stored value is not in the cell's combo list. ThrowException False keeps the exception from
    ''' being raised.
    ''' </summary>
    Private Sub flexLayers_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles flexLayers.DataError
        e.ThrowException = False
    End Sub

    Private Sub flexAlignments_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexAlignments.CellContentClick

    End Sub

    Private Sub flexAlignments_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles flexAlignments.DataError
        e.ThrowException = False
    End Sub

    Private Sub flexCodes_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexCodes.CellContentClick

    End Sub

    Private Sub flexCodes_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles flexCodes.DataError
        e.ThrowException = False
    End Sub

    Private Sub flexOffsets_CellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexOffsets.CellContentClick

    End Sub

    Private Sub flexOffsets_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles flexOffsets.DataError
        e.ThrowException = False
    End Sub

    Private Sub TabPage3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabPage3.Click

    End Sub

    Private Sub flexStacking_CellContentClick_1(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexStacking.CellContentClick

    End Sub

    ''' <summary>
    ''' This is the DataError handler attached to flexStacking through Handles, and it behaves like
    ''' the other grids' handlers.
    ''' </summary>
    Private Sub flexStacking_DataError1(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles flexStacking.DataError
        e.ThrowException = False
    End Sub
End Class

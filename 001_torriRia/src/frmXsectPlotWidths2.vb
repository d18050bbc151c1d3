' Edits cross-section plot widths. For each of four parts (left and right line work, left and
' right text) the user picks a fixed width, an alignment, or batters less an offset, and also sets
' minimum widths. writeToForm copies passedInClass.data into the controls, and readfromform copies
' the controls back. Stored alignment values are converted through myalign.guidstuffCH in both
' directions. OK runs checkData before it sets DialogResult and the okFromForm flags, both here
' and in gPb. The Load handler wires the button clicks. UserForm_Initialize fills the alignment
' combos and sets the captions.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class frmXsectPlotWidths2
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Data object that both writeToForm overloads and readfromform dereference, so it must be
    ''' assigned before either is called.
    ''' </summary>
    Public passedInClass As clsFrmXsectPlotWidths2
    ''' <summary>
    ''' Becomes True only after checkData passes on OK, and False on Cancel; gPb.okFromForm receives
    ''' the same value.
    ''' </summary>
    Public okFromForm As Boolean
    Public loadingData As Boolean
    ''' <summary>
    ''' Held True only while writeToForm(aform) is setting controls from code.
    ''' </summary>
    Public ignoreEvents As Boolean = False
    ''' <summary>
    ''' This handler and frmXsectPlotWidths_Load both handle MyBase.Load, so both run; only the
    ''' other one does any work.
    ''' </summary>
    Private Sub frmXsectPlotWidths2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Has no Handles clause; AddHandlers attaches it. It does not call readfromform, so the
    ''' control values are never copied into passedInClass.data.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) 
        gPb.okFromForm = False
        okFromForm = False
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' If checkData fails, the handler exits before DialogResult is set, so the dialog stays open
    ''' for correction. This handler does not copy control values into passedInClass.data.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        If checkData() = False Then Exit Sub
        gPb.okFromForm = True
        okFromForm = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    ''' <summary>
    ''' Checks each of the four parts only when its Alignment option is chosen, and requires
    ''' non-blank combo text. The order is left lines, right lines, left text, right text, and the
    ''' first failure shows one message and returns False. Example: optRightAlignment is checked and
    ''' cboRightAlignment holds "  ", so Trim gives "" and message 5087 is shown.
    ''' </summary>
    Function checkData() As Boolean
        checkData = False
        Dim msgstr As String
        Dim mNum As Integer
        Dim mTxt As String

        If optLeftAlignment.Checked = True Then
            If Trim(cboLeftALignment.Text) = "" Then
                mNum = 5086 : mTxt = "Please specify left alignment for line work"

                ' GETTEXT receives the message number and a default English text, and its result
                ' is what the message box displays.
                msgstr = GETTEXT(mNum, mTxt)
                MsgBox(msgstr, , "Civil Site Design")
                Exit Function
            End If
        End If
        If optRightAlignment.Checked = True Then
            If Trim(cboRightAlignment.Text) = "" Then
                mNum = 5087 : mTxt = "Please specify right alignment for line work"

                msgstr = GETTEXT(mNum, mTxt)
                MsgBox(msgstr, , "Civil Site Design")
                Exit Function
            End If
        End If
        If optLeftTextAlignment.Checked = True Then
            If Trim(cboTextLeftAlignment.Text) = "" Then
                mNum = 5088 : mTxt = "Please specify left alignment for text"

                msgstr = GETTEXT(mNum, mTxt)
                MsgBox(msgstr, , "Civil Site Design")
                Exit Function
            End If
        End If
        If optRightTextALignment.Checked = True Then
            If Trim(cboTextRightALignment.Text) = "" Then
                mNum = 5089 : mTxt = "Please specify right alignment for text"

                msgstr = GETTEXT(mNum, mTxt)
                MsgBox(msgstr, , "Civil Site Design")
                Exit Function
            End If
        End If
        ' Reached only when no part with Alignment chosen has a blank combo.
        checkData = True
    End Function
    ''' <summary>
    ''' Option codes are 1 for fixed, 2 for alignment and 3 for batters. A stored code outside 1 to
    ''' 3 checks no option, so the radio buttons keep their current state.
    ''' </summary>
    Sub writeToForm()
        ' This local zdat is the passed-in data. It shadows the zdat that UserForm_Initialize
        ' reads myDefaults from.
        Dim zdat As clsFrmXsectPlotWidths2Data = passedInClass.data
        With zdat
            If .optLeftLine = 1 Then optLeftFixed.Checked = True
            If .optLeftLine = 2 Then optLeftAlignment.Checked = True
            If .optLeftLine = 3 Then optLeftBatters.Checked = True
            ' GUIDSTuff.write turns the stored alignment value into combo text, and readfromform
            ' uses GUIDSTuff.read to reverse it. The two conversions must stay symmetric, or a
            ' save and reload will change the alignment.
            cboLeftALignment.Text = myalign.guidstuffCH(.cboLeftALignment, GUIDSTuff.write)
            ' Val tolerates non-numeric text, giving 0. Example: a stored "12.5" becomes 12.5 and
            ' is shown as "12.500".
            txtDLeftBatterOffset.Text = Trim(VB6.Format(Val(.txtDLeftBatterOffset), "########.000"))

            If .optRightLine = 1 Then optRightFixed.Checked = True
            If .optRightLine = 2 Then optRightAlignment.Checked = True
            If .optRightLine = 3 Then optRightBatters.Checked = True
            cboRightAlignment.Text = myalign.guidstuffCH(.cboRightAlignment, GUIDSTuff.write)
            txtDRightBatterOffset.Text = Trim(VB6.Format(Val(.txtDRightBatterOffset), "########.000"))


            If .optLeftText = 1 Then optLeftTextFixed.Checked = True
            If .optLeftText = 2 Then optLeftTextAlignment.Checked = True
            If .optLeftText = 3 Then optLeftTextBatters.Checked = True
            cboTextLeftAlignment.Text = myalign.guidstuffCH(.cboTextLeftAlignment, GUIDSTuff.write)
            txtDLeftTextBatterOffset.Text = Trim(VB6.Format(Val(.txtDLeftTextBatterOffset), "########.000"))

            If .optRightText = 1 Then optRightTextFixed.Checked = True
            If .optRightText = 2 Then optRightTextALignment.Checked = True
            If .optRightText = 3 Then optRightTextBatters.Checked = True
            cboTextRightALignment.Text = myalign.guidstuffCH(.cboTextRightALignment, GUIDSTuff.write)
            txtDRightTextBatterOffset.Text = Trim(VB6.Format(Val(.txtDRightTextBatterOffset), "########.000"))

            ' The minimum widths are formatted directly, without Val or Trim, unlike the batter
            ' offsets above.
            txtdminleftlines.Text = Format(.txtdminleftlines, "########.000")
            txtdMinRightLines.Text = Format(.txtdMinRightLines, "########.000")
            txtdminlefttext.Text = Format(.txtdminlefttext, "########.000")
            txtdminrighttext.Text = Format(.txtdminrighttext, "########.000")

        End With
    End Sub
    ''' <summary>
    ''' Fills the four alignment combos and then sets captions. The form-number label is shown only
    ''' when the defaults flag asks for it.
    ''' </summary>
    Sub UserForm_Initialize()

        myalign.fillComboList(cboLeftALignment, True)
        myalign.fillComboList(cboRightAlignment, True)
        myalign.fillComboList(cboTextLeftAlignment, True)
        myalign.fillComboList(cboTextRightALignment, True)
        If zdat.myDefaults.showFormNumber = True Then
            lblFormNumber.Visible = True
        End If

        setUpCaptions()
    End Sub
    Sub displayData()
        ' While gPb.initialisingForm is True, the sub returns at once.
        If gPb.initialisingForm = True Then
            Exit Sub
        End If
    End Sub




    ''' <summary>
    ''' Opens help keyed by this form's Name. AddHandlers attaches it.
    ''' </summary>
    Private Sub CommandButton3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

        helpSystem.runHelp(Me.Name)

    End Sub

    ''' <summary>
    ''' Each caption comes from GETTEXT with a number and a default English text. Numbers are reused
    ''' for repeated labels: 5092 for Left, 5093 for Right and 4951 for Alignment.
    ''' </summary>
    Sub setUpCaptions()
        Dim mnum, myname As Integer
        Dim mtxt As String
        Dim mstr As String
        With Me
            mnum = 5090
            mtxt = "Set Plot Widths"
            .Text = GETTEXT(mnum, mtxt)
            'Line Work
        End With
        With Frame1
            mnum = 5091
            mtxt = "Line Work"
            .Text = GETTEXT(mnum, mtxt)
            'Left
        End With
        With Frame3
            mnum = 5092
            mtxt = "Left"
            .Text = GETTEXT(mnum, mtxt)
            'Right

        End With
        With Frame4
            mnum = 5093
            mtxt = "Right"
            .Text = GETTEXT(mnum, mtxt)
            'Text
        End With
        With Frame2
            mnum = 5094
            mtxt = "Text"
            .Text = GETTEXT(mnum, mtxt)
            'Left
        End With
        With Frame5
            mnum = 5092
            mtxt = "Left"
            .Text = GETTEXT(mnum, mtxt)
            'Right
        End With
        With Frame6
            mnum = 5093
            mtxt = "Right"
            .Text = GETTEXT(mnum, mtxt)
            'OK
        End With
        With cmdOK
            mnum = 4869
            mtxt = "OK"
            .Text = GETTEXT(mnum, mtxt)
            'Cancel
        End With
        With cmdCancel
            mnum = 4855
            mtxt = "Cancel"
            .Text = GETTEXT(mnum, mtxt)
        End With
        ' The fixed-width caption is looked up once with number -9999. The result in mstr is then
        ' given to all four Fixed options.
        myname = -9999
        mtxt = "Fixed Width Set in Basic Settings"
        mstr = GETTEXT(myname, mtxt)

        optLeftFixed.Text = mstr

        'Alignment
        With optLeftAlignment
            mnum = 4951
            mtxt = "Alignment"
            .Text = GETTEXT(mnum, mtxt)
            'Batters, less offset of
        End With
        ' optLeftBatters and optLeftTextBatters get the literal English text, while the right-hand
        ' Batters options go through GETTEXT 5096.
        optLeftBatters.Text = "Batters, less offset of"
        optRightFixed.Text = mstr

        'Alignment
        With optRightAlignment
            mnum = 4951
            mtxt = "Alignment"
            .Text = GETTEXT(mnum, mtxt)
            'Batters, less offset of
        End With
        With optRightBatters
            mnum = 5096
            mtxt = "Batters, less offset of"
            .Text = GETTEXT(mnum, mtxt)
        End With

        optLeftTextFixed.Text = mstr

        'Alignment
        With optLeftTextAlignment
            mnum = 4951
            mtxt = "Alignment"
            .Text = GETTEXT(mnum, mtxt)
            'Batters, less offset of
        End With
        optLeftTextBatters.Text = "Batters, less offset of"

        optRightTextFixed.Text = mstr

        'Alignment
        With optRightTextALignment
            mnum = 4951
            mtxt = "Alignment"
            .Text = GETTEXT(mnum, mtxt)
            'Batters, less offset of
        End With
        With optRightTextBatters
            mnum = 5096

            mtxt = "Batters, less offset of"
            .Text = GETTEXT(mnum, mtxt)
        End With
        ' Runs after every caption above has been set, passing the form and True.
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub frmXsectPlotWidths_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated

    End Sub

    ''' <summary>
    ''' The button handlers have no Handles clauses, so the buttons respond only after this runs.
    ''' Calling AddHandlers a second time would attach each handler again, so one click would run it
    ''' twice.
    ''' </summary>
    Private Sub frmXsectPlotWidths_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        AddHandlers()
    End Sub
    Public Sub AddHandlers()
        AddHandler cmdCancel.Click, AddressOf cmdCancel_Click
        AddHandler cmdOK.Click, AddressOf cmdOK_Click
        AddHandler CommandButton3.Click, AddressOf CommandButton3_Click
    End Sub
    ''' <summary>
    ''' aform is converted to frmXsectPlotWidths2 under Option Strict Off, so any other form type
    ''' throws InvalidCastException at run time. The body matches the parameterless writeToForm,
    ''' wrapped in ignoreEvents.
    ''' </summary>
    Sub writeToForm(ByRef aform As Form)
        Dim mform As frmXsectPlotWidths2 = aform
        Dim zdat As clsFrmXsectPlotWidths2Data = passedInClass.data
        ' Raised before any control is changed, so that code checking ignoreEvents can tell these
        ' changes come from code and not from the user.
        ignoreEvents = True
        With zdat
            If .optLeftLine = 1 Then optLeftFixed.Checked = True
            If .optLeftLine = 2 Then optLeftAlignment.Checked = True
            If .optLeftLine = 3 Then optLeftBatters.Checked = True
            cboLeftALignment.Text = myalign.guidstuffCH(.cboLeftALignment, GUIDSTuff.write)
            txtDLeftBatterOffset.Text = Trim(VB6.Format(Val(.txtDLeftBatterOffset), "########.000"))

            If .optRightLine = 1 Then optRightFixed.Checked = True
            If .optRightLine = 2 Then optRightAlignment.Checked = True
            If .optRightLine = 3 Then optRightBatters.Checked = True
            cboRightAlignment.Text = myalign.guidstuffCH(.cboRightAlignment, GUIDSTuff.write)
            txtDRightBatterOffset.Text = Trim(VB6.Format(Val(.txtDRightBatterOffset), "########.000"))


            If .optLeftText = 1 Then optLeftTextFixed.Checked = True
            If .optLeftText = 2 Then optLeftTextAlignment.Checked = True
            If .optLeftText = 3 Then optLeftTextBatters.Checked = True
            cboTextLeftAlignment.Text = myalign.guidstuffCH(.cboTextLeftAlignment, GUIDSTuff.write)
            txtDLeftTextBatterOffset.Text = Trim(VB6.Format(Val(.txtDLeftTextBatterOffset), "########.000"))

            If .optRightText = 1 Then optRightTextFixed.Checked = True
            If .optRightText = 2 Then optRightTextALignment.Checked = True
            If .optRightText = 3 Then optRightTextBatters.Checked = True
            cboTextRightALignment.Text = myalign.guidstuffCH(.cboTextRightALignment, GUIDSTuff.write)
            txtDRightTextBatterOffset.Text = Trim(VB6.Format(Val(.txtDRightTextBatterOffset), "########.000"))

            txtdminleftlines.Text = Format(.txtdminleftlines, "########.000")
            txtdMinRightLines.Text = Format(.txtdMinRightLines, "########.000")
            txtdminlefttext.Text = Format(.txtdminlefttext, "########.000")
            txtdminrighttext.Text = Format(.txtdminrighttext, "########.000")


        End With
        ' Lowered only after all twelve mode, alignment and offset values and all four minimum
        ' widths have been written.
        ignoreEvents = False
    End Sub
    ''' <summary>
    ''' Reverses writeToForm. If no option in a part is checked, its stored code keeps its previous
    ''' value. This sub does not call checkData, so blank alignment text can be stored unless OK has
    ''' validated it first.
    ''' </summary>
    Sub readfromform()
        Dim zdat As clsFrmXsectPlotWidths2Data = passedInClass.data
        With zdat
            If optLeftFixed.Checked = True Then .optLeftLine = 1
            If optLeftAlignment.Checked = True Then .optLeftLine = 2
            If optLeftBatters.Checked = True Then .optLeftLine = 3
            ' GUIDSTuff.read converts the combo text back to the stored form, mirroring the write
            ' in writeToForm.
            .cboLeftALignment = myalign.guidstuffCH(cboLeftALignment.Text, GUIDSTuff.read)
            ' myUVal parses the offset text. writeToForm runs the stored value through Val and
            ' formats it to three decimals.
            .txtDLeftBatterOffset = myUVal(txtDLeftBatterOffset.Text)

            If optRightFixed.Checked = True Then .optRightLine = 1
            If optRightAlignment.Checked = True Then .optRightLine = 2
            If optRightBatters.Checked = True Then .optRightLine = 3
            .cboRightAlignment = myalign.guidstuffCH(cboRightAlignment.Text, GUIDSTuff.read)
            .txtDRightBatterOffset = myUVal(txtDRightBatterOffset.Text)


            If optLeftTextFixed.Checked = True Then .optLeftText = 1
            If optLeftTextAlignment.Checked = True Then .optLeftText = 2
            If optLeftTextBatters.Checked = True Then .optLeftText = 3
            .cboTextLeftAlignment = myalign.guidstuffCH(cboTextLeftAlignment.Text, GUIDSTuff.read)
            .txtDLeftTextBatterOffset = myUVal(txtDLeftTextBatterOffset.Text)

            If optRightTextFixed.Checked = True Then .optRightText = 1
            If optRightTextALignment.Checked = True Then .optRightText = 2
            If optRightTextBatters.Checked = True Then .optRightText = 3
            .cboTextRightALignment = myalign.guidstuffCH(cboTextRightALignment.Text, GUIDSTuff.read)
            .txtDRightTextBatterOffset = myUVal(txtDRightTextBatterOffset.Text)

            ' Minimum widths are parsed with myUVal as well, although writeToForm formats them
            ' without Val.
            .txtdminleftlines = myUVal(txtdminleftlines.Text)
            .txtdMinRightLines = myUVal(txtdMinRightLines.Text)
            .txtdminlefttext = myUVal(txtdminlefttext.Text)
            .txtdminrighttext = myUVal(txtdminrighttext.Text)

        End With
    End Sub
End Class

' Lets the user edit a point's description, elevation and number, with tick boxes that mirror
' two-character flags such as .F or .B written in the first space-delimited word of the
' description. Each box handler records its flag and tick state, then calls CHECKPARAM. CHECKPARAM
' edits that first word, writes it back into the description box and calls FINDPARAMETERS, which
' splits the text again and sets every box from the flags it finds. The PARSING field stops the
' box handlers from editing while FINDPARAMETERS sets the boxes. OK, Cancel and Enter copy values
' into shared fields such as str_pointdesc and changepoint, then hide the form.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Public Class form_pointedit
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' First space-delimited word of the description, holding the flags.
    ''' </summary>
    Dim FIRSTCODE As String
    ''' <summary>
    ''' The rest of the description after that word, including its leading space.
    ''' </summary>
    Dim RESTOFCODE As String
    ''' <summary>
    ''' Tick state of the box that changed most recently.
    ''' </summary>
    Dim ONOFF As Boolean
    ''' <summary>
    ''' Flag of the box that changed most recently; the count field also reads it when it writes a
    ''' count after the flag.
    ''' </summary>
    Dim CURPARAM As String
    ''' <summary>
    ''' True while FINDPARAMETERS sets the boxes, so CHECKPARAM ignores the handler calls that this
    ''' raises.
    ''' </summary>
    Dim PARSING As Boolean
    ''' <summary>
    ''' Each box handler follows the same pattern: record the tick state and the box's flag, then
    ''' let CHECKPARAM apply the change.
    ''' </summary>
    Private Sub CB_ARCONLY_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_ARCONLY.CheckStateChanged
        ONOFF = (CB_ARCONLY.CheckState <> 0)
        CURPARAM = ".A"
        CHECKPARAM()
    End Sub
    Private Sub CB_BOX_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_BOX.CheckStateChanged
        ONOFF = (CB_BOX.CheckState <> 0)
        CURPARAM = ".B"
        CHECKPARAM()
    End Sub
    Private Sub CB_CLOSE_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_CLOSE.CheckStateChanged
        ONOFF = (CB_CLOSE.CheckState <> 0)
        CURPARAM = ".C"
        CHECKPARAM()
    End Sub
    Private Sub CB_FITCURVE_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_FITCURVE.CheckStateChanged
        ONOFF = (CB_FITCURVE.CheckState <> 0)
        CURPARAM = ".F"
        CHECKPARAM()
    End Sub
    Private Sub CB_HIDEPOLY_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_HIDEPOLY.CheckStateChanged
        ONOFF = (CB_HIDEPOLY.CheckState <> 0)
        CURPARAM = ".H"
        CHECKPARAM()
    End Sub
    Private Sub CB_POLYGON_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_POLYGON.CheckStateChanged
        ONOFF = (CB_POLYGON.CheckState <> 0)
        CURPARAM = ".G"
        CHECKPARAM()
    End Sub
    Private Sub CB_RECT_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_RECT.CheckStateChanged
        ONOFF = (CB_RECT.CheckState <> 0)
        CURPARAM = ".R"
        CHECKPARAM()
    End Sub
    Private Sub CB_LINE_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_LINE.CheckStateChanged
        ONOFF = (CB_LINE.CheckState <> 0)
        CURPARAM = ".L"
        CHECKPARAM()
    End Sub
    Private Sub CB_NOZ_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_NOZ.CheckStateChanged
        ONOFF = (CB_NOZ.CheckState <> 0)
        CURPARAM = ".U"
        CHECKPARAM()
    End Sub

    Private Sub cb_cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cb_cancel.Click

        ' Cancel reports no change and leaves the shared str_ values as the form last set them.
        changepoint = False

        Me.Hide()
    End Sub
    ''' <summary>
    ''' Applies the flag in CURPARAM to the first word, then re-syncs the boxes from the text.
    ''' </summary>
    Private Sub CHECKPARAM()
        ' Each box assignment in FINDPARAMETERS raises a handler, so this early exit stops
        ' handlers from editing the text during a parse.
        If PARSING Then Exit Sub
        ' The count field is hidden on every change and is shown again only when box is ticked.
        LB_NUMBER.Visible = False
        tb_number.Visible = False
        If ONOFF = True Then
            ' Some flags exclude others. Fit curve, arc only and line remove each other and rect.
            ' Rect and box remove close, box, fit, arc, line and rect. Close removes box. Any
            ' other flag removes only an earlier copy of itself. Example: with first word P.F.C,
            ' ticking line removes .F to give P.C, then the append gives P.C.L.
            Select Case CURPARAM
                Case ".F", ".A", ".L"
                    FIRSTCODE = Replace(FIRSTCODE, ".F", "")
                    FIRSTCODE = Replace(FIRSTCODE, ".A", "")
                    FIRSTCODE = Replace(FIRSTCODE, ".L", "")
                    FIRSTCODE = Replace(FIRSTCODE, ".R", "")
                Case ".R"
                    FIRSTCODE = Replace(FIRSTCODE, ".C", "")
                    FIRSTCODE = Replace(FIRSTCODE, ".B", "")
                    FIRSTCODE = Replace(FIRSTCODE, ".F", "")
                    FIRSTCODE = Replace(FIRSTCODE, ".A", "")
                    FIRSTCODE = Replace(FIRSTCODE, ".L", "")
                    FIRSTCODE = Replace(FIRSTCODE, ".R", "")
                Case ".B"
                    FIRSTCODE = Replace(FIRSTCODE, ".C", "")
                    FIRSTCODE = Replace(FIRSTCODE, ".B", "")
                    FIRSTCODE = Replace(FIRSTCODE, ".F", "")
                    FIRSTCODE = Replace(FIRSTCODE, ".A", "")
                    FIRSTCODE = Replace(FIRSTCODE, ".L", "")
                    FIRSTCODE = Replace(FIRSTCODE, ".R", "")
                    ' Box needs a count, so the number field is shown, and the count is written
                    ' after .B when that field is left.
                    LB_NUMBER.Visible = True
                    tb_number.Visible = True
                Case ".C"
                    FIRSTCODE = Replace(FIRSTCODE, ".C", "")
                    FIRSTCODE = Replace(FIRSTCODE, ".B", "")
                Case Else
                    FIRSTCODE = Replace(FIRSTCODE, CURPARAM, "")

            End Select
            FIRSTCODE = FIRSTCODE & CURPARAM
        ElseIf CURPARAM = ".B" Then
            ' Unticking box also removes the count that follows it.
            FIRSTCODE = System.Text.RegularExpressions.Regex.Replace(FIRSTCODE, "\.B[0-9]*", "")
        Else
            ' Unticking any other flag removes every occurrence of it, so P.H.L becomes P.L when
            ' hide is unticked.
            FIRSTCODE = Replace(FIRSTCODE, CURPARAM, "")
        End If

        tb_pointdesc.Text = FIRSTCODE & RESTOFCODE
        ' Re-parsing resyncs every tick box. The handlers do not act while the parse sets the
        ' boxes, so no chain of handlers follows.
        FINDPARAMETERS()

    End Sub

    Private Sub cb_okay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cb_okay.Click

        str_pointdesc = tb_pointdesc.Text
        ' An empty elevation is passed on as -999 rather than as an empty string.
        If tb_pointelev.Text = "" Then
            str_pointelev = "-999"
        Else
            str_pointelev = tb_pointelev.Text
        End If

        str_pointnumber = tb_pointnum.Text

        changepoint = True

        Me.Hide()

    End Sub
    Private Sub lb_pointnum_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lb_pointnum.Click

    End Sub
    ''' <summary>
    ''' Handles the count in the same way as tb_number_Leave.
    ''' </summary>
    Private Sub tb_number_AfterUpdate()
        LB_NUMBER.Visible = False
        tb_number.Visible = False
        If Val(tb_number.Text) = 0 Then
            FIRSTCODE = Replace(FIRSTCODE, CURPARAM, "")
        Else
            FIRSTCODE = Replace(FIRSTCODE, CURPARAM, CURPARAM & tb_number.Text)
        End If
        tb_pointdesc.Text = FIRSTCODE & RESTOFCODE
        FINDPARAMETERS()
    End Sub

    Private Sub tb_pointdesc_AfterUpdate()
        ' Typed text becomes the new description, and the boxes are set again from its flags.
        str_pointdesc = tb_pointdesc.Text
        FINDPARAMETERS()
    End Sub

    Private Sub tb_pointnum_KeyPress(ByVal keyascii As Microsoft.Vbe.Interop.Forms.ReturnInteger)
        ' Keeps character codes 47 to 58, which cover the digits and their neighbours '/' and ':'.
        ' Any other code is set to 0, and an accepted key marks the point as changed.
        If (keyascii.Value < 47) Or (keyascii.Value > 58) Then
            keyascii.Value = 0

        Else
            changepoint = True
        End If
    End Sub
    
    Private Sub UserForm_Activate()

    End Sub
    Private Sub FINDPARAMETERS()
        ' The box assignments below run handlers that overwrite CURPARAM before CHECKPARAM exits
        ' early. Restoring it afterwards keeps the flag that the count field applies to.
        Dim KEEPPARAM As String = CURPARAM
        PARSING = True

        Dim nextspace As Integer
        nextspace = InStr(tb_pointdesc.Text, " ")
        ' If there is no space, or the only leading space is at position 1, the whole text is the
        ' flag word. RESTOFCODE keeps its leading space, so joining the parts gives back the text:
        ' P.F ROAD splits into P.F and " ROAD".
        If nextspace > 1 Then
            FIRSTCODE = Microsoft.VisualBasic.Left(tb_pointdesc.Text, nextspace - 1)
            RESTOFCODE = Mid(tb_pointdesc.Text, nextspace)
        Else
            FIRSTCODE = tb_pointdesc.Text
            RESTOFCODE = ""
        End If
        ' InStr returns the match position, and any non-zero position counts as true. A flag found
        ' anywhere in the first word ticks its box, and a missing flag unticks it.
        If InStr(FIRSTCODE, ".F") Then
            CB_FITCURVE.CheckState = CheckState.Checked
        Else
            CB_FITCURVE.CheckState = CheckState.Unchecked
        End If
        If InStr(FIRSTCODE, ".A") Then
            CB_ARCONLY.CheckState = CheckState.Checked
        Else
            CB_ARCONLY.CheckState = CheckState.Unchecked
        End If
        If InStr(FIRSTCODE, ".L") Then
            CB_LINE.CheckState = CheckState.Checked
        Else
            CB_LINE.CheckState = CheckState.Unchecked
        End If
        If InStr(FIRSTCODE, ".R") Then
            CB_RECT.CheckState = CheckState.Checked
        Else
            CB_RECT.CheckState = CheckState.Unchecked
        End If
        If InStr(FIRSTCODE, ".C") Then
            CB_CLOSE.CheckState = CheckState.Checked
        Else
            CB_CLOSE.CheckState = CheckState.Unchecked
        End If
        If InStr(FIRSTCODE, ".H") Then
            CB_HIDEPOLY.CheckState = CheckState.Checked
        Else
            CB_HIDEPOLY.CheckState = CheckState.Unchecked
        End If
        If InStr(FIRSTCODE, ".D") Then
            CB_OFFSETCLOSE.CheckState = CheckState.Checked
        Else
            CB_OFFSETCLOSE.CheckState = CheckState.Unchecked
        End If
        If InStr(FIRSTCODE, ".U") Then
            CB_NOZ.CheckState = CheckState.Checked
        Else
            CB_NOZ.CheckState = CheckState.Unchecked
        End If
        If InStr(FIRSTCODE, ".B") Then
            CB_BOX.CheckState = CheckState.Checked
        Else
            CB_BOX.CheckState = CheckState.Unchecked
        End If
        If InStr(FIRSTCODE, ".G") Then
            CB_POLYGON.CheckState = CheckState.Checked
        Else
            CB_POLYGON.CheckState = CheckState.Unchecked
        End If
        CURPARAM = KEEPPARAM
        PARSING = False
    End Sub
    Private Sub UserForm_Deactivate()
        ' Hides rather than closes, so the form instance and its field values remain.
        Me.Hide()
    End Sub
    Private Sub UserForm_QueryClose(ByRef Cancel As Short, ByRef CloseMode As Short)
        Me.Hide()
    End Sub
    Private Sub UserForm_Terminate()
        Me.Hide()
    End Sub
    Private Sub tb_pointdesc_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles tb_pointdesc.KeyPress
        ' Enter (code 13) commits like OK but copies the elevation as it is, then hides the form
        ' and calls RESUME_EDIT.
        If Asc(e.KeyChar) = Keys.Enter Then
            str_pointdesc = tb_pointdesc.Text
            str_pointelev = tb_pointelev.Text
            str_pointnumber = tb_pointnum.Text

            changepoint = True
            Me.Hide()
            RESUME_EDIT()
        End If

    End Sub
    Private Sub tb_pointdesc_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tb_pointdesc.TextChanged

    End Sub
    Private Sub form_pointedit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Sets the boxes from the loaded description and selects all of its text, so typing
        ' replaces it. It also records the description and elevation and clears changepoint, so
        ' leaving without OK reports no change.
        SubClass()

        LB_STRINGERSA.Text = STRINGERVERSION
        FINDPARAMETERS()
        tb_pointdesc.Focus()
        tb_pointdesc.SelectionStart = 0
        tb_pointdesc.SelectionLength = Len(tb_pointdesc.Text)

        str_pointdesc = tb_pointdesc.Text
        str_pointelev = tb_pointelev.Text
        changepoint = False

    End Sub
    Private Sub tb_number_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles tb_number.Leave
        LB_NUMBER.Visible = False
        tb_number.Visible = False
        ' Val reads the leading number, so blank or non-numeric text gives 0 and removes the flag.
        ' Otherwise the count follows the flag: with CURPARAM .B and text 4, P.B becomes P.B4.
        If Val(tb_number.Text) = 0 Then
            FIRSTCODE = Replace(FIRSTCODE, CURPARAM, "")
        Else
            FIRSTCODE = Replace(FIRSTCODE, CURPARAM, CURPARAM & tb_number.Text)
        End If
        tb_pointdesc.Text = FIRSTCODE & RESTOFCODE
        FINDPARAMETERS()

    End Sub
End Class

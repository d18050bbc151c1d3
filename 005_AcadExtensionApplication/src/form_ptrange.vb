' Dialog that collects a start and an end whole number. The keystroke handlers in both boxes pass
' digits and Backspace, swallow the period, and use Enter or Tab to move from the start box to the
' end box and then to Accept. Accept puts the pair in ascending order, sets SA_POINTS.PROCEED and
' hides the form, while Cancel only hides it. On load and on the first activation after each
' showing, the form stores its caption in NAME_OF_FORM, calls SubClass and focuses the start box.
Option Compare Text
Option Strict Off
Option Explicit On
Partial Public Class form_ptrange

    Private Sub cb_accept_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_ACCEPT.Click
        tb_END_afterupdate()
        ' Set only after the reorder above, so Cancel leaves this flag unchanged.
        SA_POINTS.PROCEED = True
        Me.Hide()

    End Sub

    Private Sub cb_cancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_CANCEL.Click
        Me.Hide()

    End Sub

    Private Sub tb_START_afterupdate()
        If Len(TB_START.Text) > 0 Then
            TB_END.Focus()
        End If

    End Sub

    Private Sub tb_END_afterupdate()
        Dim temp As String
        If Len(TB_END.Text) > 0 Then
            If Len(TB_START.Text) > 0 Then
                ' With Option Strict Off the end text is converted to a number here, so start 12
                ' and end 5 compares 12 > 5 and the boxes are swapped to 5 and 12; nothing happens
                ' if either box is empty.
                If Val(TB_START.Text) > TB_END.Text Then
                    'switchem
                    temp = TB_START.Text
                    TB_START.Text = TB_END.Text
                    TB_END.Text = temp
                End If
            End If
        End If
    End Sub

    Private Sub TB_START_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TB_START.TextChanged
        ' The end box and its labels are revealed by the first change to the start text.
        Label2.Visible = True
        Label3.Visible = True
        TB_END.Visible = True
    End Sub

    Private Sub tb_START_KeyPress(ByVal keyascii As Microsoft.Vbe.Interop.Forms.ReturnInteger)
    End Sub

    Private Sub tb_END_KeyPress(ByVal keyascii As Microsoft.Vbe.Interop.Forms.ReturnInteger)
    End Sub

    Private Sub UserForm_Activate()
        NAME_OF_FORM = Me.Text
        SubClass()
        TB_START.Focus()

    End Sub

    Private Sub form_ptrange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NAME_OF_FORM = Me.Text
        SubClass()
        TB_START.Focus()
    End Sub

    Private Sub tb_START_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_START.KeyPress


        If e.KeyChar = ChrW(Keys.Enter) Then
            If sender.name = "TB_START" Then
                e.Handled = True
                TB_END.Focus()
            End If
        ElseIf e.KeyChar = ChrW(Keys.Tab) Then
            e.Handled = True
            TB_END.Focus()
        ElseIf e.KeyChar = "." Then
            ' The period is dropped without a message, unlike other non-digits, so only whole
            ' numbers can be typed.
            e.Handled = True
        ElseIf e.KeyChar = ChrW(Keys.Back) Then
        Else
            If Char.IsNumber(e.KeyChar) = False Then
                MsgBox("You must enter a number")
                e.Handled = True
            End If
        End If

    End Sub

    Private Sub tb_END_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TB_END.KeyPress

        If e.KeyChar = ChrW(Keys.Enter) Then
            If sender.name = "TB_END" Then
                e.Handled = True
                ' Enter in the end box accepts the dialog, including the reorder, just as clicking
                ' Accept does.
                cb_accept_Click(Me, Nothing)
            End If
        ElseIf e.KeyChar = ChrW(Keys.Tab) Then
            e.Handled = True
            CB_ACCEPT.Focus()
        ElseIf e.KeyChar = "." Then
            e.Handled = True
        ElseIf e.KeyChar = ChrW(Keys.Back) Then
        Else
            If Char.IsNumber(e.KeyChar) = False Then
                MsgBox("You must enter a number")
                e.Handled = True
            End If
        End If

    End Sub
	
	''' <summary>
	''' True once the current showing has been activated; cleared whenever the form is hidden.
	''' </summary>
	Private ptrange_shown As Boolean

	' However the dialog is closed (Accept, Cancel or its close box), the next showing starts afresh.
	Private Sub form_ptrange_VisibleChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
		If Not Visible Then ptrange_shown = False
	End Sub

	Private Sub form_ptrange_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
		' Runs on the first activation after each showing, so focus returns to the start box
		' whenever the dialog is reshown.
		If ptrange_shown Then Exit Sub
		ptrange_shown = True
		NAME_OF_FORM = Me.Text
		SubClass()
        TB_START.Focus()
	End Sub
End Class

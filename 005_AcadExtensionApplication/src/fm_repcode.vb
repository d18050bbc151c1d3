''' <summary>
''' Dialog around a current point number, a code text box and a description text box, whose state
''' lives in shared variables such as curpointnumber, isstring, SELECTALL and NAME_OF_FORM. Pressing
''' Enter in the code box runs checkifstring on it and shows the scan button only when isstring is
''' True. The Load handler reruns on every activation and whenever the scan button gets focus, so it
''' must stay repeatable. Button1 and Button2 both close the dialog with OK and differ only in the
''' SELECTALL value they leave for the caller.
''' </summary>
Public Class fm_repcode

    Private Sub cb_okay_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cb_okay.Click
        Hide()
    End Sub

    Private Sub tb_currentcode_KeyPress(ByVal keyascii As Microsoft.Vbe.Interop.Forms.ReturnInteger)
        ' Key code 13 is the Enter key; all other keys are ignored here.
        If keyascii.Value = 13 Then
            ' The text goes through a local and is written back, so the box shows whatever
            ' checkifstring leaves in it.
            Dim tempRefparam As String = tb_currentcode.Text
            Call checkifstring(tempRefparam)
            tb_currentcode.Text = tempRefparam
            If isstring = True Then
                CB_SCANFOR.Visible = True
            Else
                CB_SCANFOR.Visible = False
            End If
            tb_pointdesc.Focus()
        End If

    End Sub

    Private Sub tb_pointdesc_Enter()
        tb_pointdesc.Focus()
        tb_pointdesc.SelectionStart = 0
        tb_pointdesc.SelectionLength = Len(tb_pointdesc.Text)
    End Sub

    Private Sub UserForm_Activate()

    End Sub

    Private Sub CB_SCANFOR_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CB_SCANFOR.Click

        Dim tempRefparam As String = tb_pointdesc.Text
        Call checkifstring(tempRefparam)
        tb_pointdesc.Text = tempRefparam
        tb_pointdesc.Text = scanforunique(curcodeonly)
        CB_SCANFOR.Visible = False
        tb_pointdesc.Focus()
        tb_pointdesc.SelectionStart = 0
        tb_pointdesc.SelectionLength = Len(tb_pointdesc.Text)


    End Sub

    Private Sub fm_repcode_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Static keeps its value between calls, so the icon is loaded once even though Load
        ' reruns.
        Static iconLoaded As Boolean
        If Not iconLoaded Then
            Me.Icon = New System.Drawing.Icon(Me.GetType(), "StringerSurveyS.ico")
            iconLoaded = True
        End If
        NAME_OF_FORM = Me.Text
        lb_pointnum.Text = CStr(curpointnumber)
        ' A point number of 0 blanks the label and sends focus to the code box instead of the
        ' description.
        If curpointnumber = 0 Then
            lb_pointnum.Text = ""
            tb_currentcode.Focus()
        Else
            Dim tempRefparam As String = tb_currentcode.Text
            Call checkifstring(tempRefparam)
            tb_currentcode.Text = tempRefparam
            CB_SCANFOR.Visible = True
            lb_pointnum.Text = Format(curpointnumber)
            ' When the rerun comes from the scan button's Enter event, focus stays on the button.
            If sender IsNot CB_SCANFOR Then tb_pointdesc.Focus()
            tb_pointdesc.SelectionStart = 0
            tb_pointdesc.SelectionLength = Len(tb_pointdesc.Text)
        End If
    End Sub

    ''' <summary>
    ''' Entering this button re-runs the Load handler, which resets the labels and button
    ''' visibility; the handler never reads its event argument, so passing Nothing is harmless.
    ''' </summary>
    Private Sub CB_SCANFOR_Enter(sender As Object, e As EventArgs) Handles CB_SCANFOR.Enter
        fm_repcode_Load(sender, Nothing)
    End Sub

    Private Sub fm_repcode_Activated(sender As Object, e As EventArgs) Handles MyBase.Activated
        fm_repcode_Load(sender, Nothing)
    End Sub


    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        SELECTALL = False
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        SELECTALL = True
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class

Option Strict Off
Option Explicit On

Public Class frmProfComment
    Public passedInClass As clsfrmProfComment

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes a modal dialog; the caller must call ReadFromForm to store the
    ''' edited text.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
    Public Sub ReadFromForm()
        With Me.passedInClass
            .txtSComment = Me.txtSComment.Text

        End With
    End Sub
    Public Sub writeToForm()
        With Me.passedInClass
            Me.txtSComment.Text = .txtSComment

        End With
    End Sub

    ''' <summary>
    ''' passedInClass must be set before the form is shown; the stored comment fills the text box
    ''' before belvetecTrans processes the form.
    ''' </summary>
    Private Sub frmProfComment_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        writeToForm()
        belvetecTrans.evaluateForm(Me, True)
    End Sub
End Class

Public Class frmInputBox
    ''' <summary>The caller sets prompt and the default in enteredText and reads enteredText afterwards;
    ''' Cancel or closing gives "", as Visual Basic's InputBox does.</summary>
    Public prompt As String
    Public enteredText As String

    Private Sub frmInputBox_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblPrompt.Text = prompt
        txtEntered.Text = enteredText
        enteredText = ""
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        enteredText = txtEntered.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

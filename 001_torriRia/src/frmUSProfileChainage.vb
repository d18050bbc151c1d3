''' <summary>
''' Form that, when it loads, hands itself together with the flag True to
''' modPublics.belvetecTrans.evaluateForm.
''' </summary>
Public Class frmUSProfileChainage

    Private Sub frmUSProfileChainage_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        modPublics.belvetecTrans.evaluateForm(Me, True)

    End Sub

    Private Sub cmdEditHeadingLabelStyle_Click(sender As Object, e As EventArgs) Handles cmdEditHeadingLabelStyle.Click

    End Sub
End Class

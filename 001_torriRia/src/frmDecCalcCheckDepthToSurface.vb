Public Class frmDecCalcCheckDepthToSurface

    Public passedInClass As clsDecTablecheckSurface
    Public gotoList As List(Of String)

    Private Sub frmDecCalcWidthXFall_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Fill the list first so the stored target set by writetoform can match one of its
        ' entries.
        Call fillGoToCombo()

        Call writetoform()

        belvetecTrans.evaluateForm(Me)

    End Sub

    Public Sub fillGoToCombo()
        cboGoTo.Items.Clear()
        For Each nText As String In gotoList
            cboGoTo.Items.Add(nText)
        Next
        ' Each Insert goes to the front, so the list ends up as " ", "Next Line", "END Batter",
        ' then the gotoList entries.
        cboGoTo.Items.Insert(0, "END Batter")
        cboGoTo.Items.Insert(0, "Next Line")
        cboGoTo.Items.Insert(0, " ")
    End Sub

    Public Sub readfromform()

        With passedInClass

            .cboGoTo = cboGoTo.Text
            .cboSurface = cboSurface.Text
            .txtDStrip = Val(txtDStrip.Text)
            .txtDOffset = Val(txtDOffset.Text)
            .txtSComment = txtSComment.Text

            .txtDMaxDepth = Val(txtDMaxDepth.Text)

            .txtDMinDepth = Val(txtDMinDepth.Text)
            ' Keeps the stored minimum no greater than the maximum.
            If .txtDMinDepth > .txtDMaxDepth Then Call swapDouble(.txtDMinDepth, .txtDMaxDepth)

        End With

    End Sub

    Public Sub writetoform()

        With passedInClass

            cboGoTo.Text = .cboGoTo
            cboSurface.Text = .cboSurface
            ' Rounds to at most three decimals, e.g. 1.23456 shows as "1.235" and 2 as "2".
            txtDStrip.Text = Trim(Format(.txtDStrip, "#####0.###"))
            txtDOffset.Text = Trim(Format(.txtDOffset, "#####0.###"))
            txtSComment.Text = .txtSComment

            txtDMaxDepth.Text = Trim(Format(.txtDMaxDepth, "#####0.###"))

            txtDMinDepth.Text = Trim(Format(.txtDMinDepth, "#####0.###"))

        End With

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        'if the form data is not OK then
        If checkData() = False Then Exit Sub

        'then set the dialog result to OK and hide the form
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        'Set the dialog result to 'CANCEL' and exit the form without writing it back
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    Public Function checkData() As Boolean

        checkData = True

        'Check whether the values have been input correctly:

        Dim minDepth As Double
        minDepth = Val(txtDMinDepth.Text)
        Dim maxDepth As Double
        maxDepth = Val(txtDMaxDepth.Text)

        'Check whether the minimum is less than the maximum
        If minDepth + 0.0001 > maxDepth Then
            MsgBox("Minimum depth has to be less than the maximum depth",, "Civil Site Design")
            checkData = False
            Exit Function
        End If

    End Function

End Class

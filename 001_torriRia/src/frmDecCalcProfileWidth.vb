' Edits a clsDecTableProfileWidth object handed in through passedInClass: Load copies its values
' into the controls, and readfromform copies them back. OK closes the dialog only when checkData
' passes. Nothing in this form calls readfromform, so edits reach the object only if it is called
' after an OK result.
Option Compare Text

Public Class frmDecCalcProfileWidth
    ''' <summary>
    ''' Must be set before the form loads, because Load calls writetoform, which reads it.
    ''' </summary>
    Public passedInClass As clsDecTableProfileWidth

    Public gotoList As List(Of String)

    Private Sub frmDecCalcProfileWidth_Load(sender As Object, e As EventArgs) Handles Me.Load
        Call writetoform()
        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub frmDecCalcWidthSlope_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
    Public Sub readfromform()
        With passedInClass
            .chkDecBatPlotFlag = readCheckBox01(chkDecBatPlotFlag)
            .cboProfile = cboProfile.Text
            .txtSComment = txtSComment.Text
            .txtSCode = txtSCode.Text
            ' Val takes the leading number and gives 0 for text that is not numeric, so "2.5m"
            ' becomes 2.5.
            .txtDStrip = Val(txtDStrip.Text)
            .txtDWidth = Val(txtDWidth.Text)

        End With
    End Sub
    Public Sub writetoform()
        With passedInClass
            cboProfile.Text = .cboProfile
            txtSComment.Text = .txtSComment
            txtSCode.Text = .txtSCode
            ' This shows up to three decimals with a culture-independent point, so 1.23456 shows
            ' as "1.235" and 0 as "0".
            txtDStrip.Text = Trim(String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:#####0.###}", .txtDStrip))
            txtDWidth.Text = Trim(String.Format(System.Globalization.CultureInfo.InvariantCulture, "{0:#####0.###}", .txtDWidth))
            Call SetCheckBox01(.chkDecBatPlotFlag, chkDecBatPlotFlag)
        End With
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        If checkData() = False Then Exit Sub


        ' On a modal form, setting DialogResult closes it; when the check fails, the form stays
        ' open.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click

        Me.DialogResult = DialogResult.Cancel
    End Sub
    Public Function checkData() As Boolean
        checkData = False

        If Trim(cboProfile.Text) = "" Then
            MsgBox("Error. Profile must be selected", vbOKOnly, "Civil Site Design")
            Exit Function
        End If

        ' Val of blank text is 0, so an empty width passes this check.
        If Val(txtDWidth.Text) < 0 Then
            MsgBox("Error. Width has to be greater then or equal to 0", vbOKOnly, "Civil Site Design")
            Exit Function
        End If

        If Trim(txtSCode.Text) = "" Then
            MsgBox("Error. Code is blank", vbOKOnly, "Civil Site Design")
            Exit Function
        End If


        Return True
    End Function

    Private Sub txtDWidth_TextChanged(sender As Object, e As EventArgs) Handles txtDWidth.TextChanged

    End Sub
End Class

' Dialog for editing one check-batter record held in passedInClass. On load it fills the go-to
' list from gotoList, copies the record's values into the controls, then passes the form to
' belvetecTrans.evaluateForm. OK sets the dialog result only after checkData passes, and
' readfromform copies the controls back into the record. Height and slope are alternatives, and
' useHt records which one is stored.
Option Compare Text
Public Class frmDecCalcCheckBatter
    Public passedInClass As clsDecTablecheckbatter
    ''' <summary>
    ''' Must be set before the form loads, since fillGoToCombo iterates it directly.
    ''' </summary>
    Public gotoList As List(Of String)
    Private Sub frmDecCalcWidthXFall_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Call fillGoToCombo()
        Call writetoform()
        Call belvetecTrans.evaluateForm(Me, True)
    End Sub

    Public Sub fillGoToCombo()
        cboGoTo.Items.Clear()
        For Each goto1 As String In gotoList
            cboGoTo.Items.Add(goto1)
        Next
        ' Each insert goes to index 0, so the final order is blank, Next Line, END Batter, then
        ' the gotoList entries.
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
            ' A non-blank slope takes precedence over any height; the stored height is then left
            ' untouched, and useHt 0 marks slope mode.
            If Trim(txtdSlope.Text) <> "" Then
                .txtdSlope = Val(txtdSlope.Text)
                .useHt = 0
            Else
                .txtDHeight = Val(txtDHeight.Text)
                .useHt = 1
            End If
            .txtDWidth = Val(txtDWidth.Text)

        End With
    End Sub

    Public Sub writetoform()

        With passedInClass
            cboGoTo.Text = .cboGoTo
            cboSurface.Text = .cboSurface
            txtDStrip.Text = Trim(Format(.txtDStrip, "#####0.###"))
            txtDOffset.Text = Trim(Format(.txtDOffset, "#####0.###"))
            txtSComment.Text = .txtSComment
            ' Only the field matching useHt is filled and the other is cleared, so readfromform
            ' saves back in the same mode.
            Select Case .useHt
                Case 1
                    txtDHeight.Text = Trim(myUtility.fPbFormat(.txtDHeight, 10, 3))
                    txtdSlope.Text = ""
                Case Else
                    txtdSlope.Text = Trim(myUtility.fPbFormat(.txtdSlope, 10, 3))
                    txtDHeight.Text = ""
            End Select

            txtDWidth.Text = Trim(Format(.txtDWidth, "#####0.###"))
        End With
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' On failure DialogResult stays unset, which keeps the dialog open.
        If Not checkData() Then Exit Sub
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel

    End Sub

    Public Function checkData() As Boolean
        ' Val returns 0 for blank or non-numeric text, so those fail here, as does any negative
        ' width.
        If Val(txtDWidth.Text) < 0.001 Then
            MsgBox("Please specify a width > zero", vbOKOnly, "Civil Site Design")
            Return False
        End If
        If Trim(txtDHeight.Text) = "" And Trim(txtdSlope.Text) = "" Then
            MsgBox("Please specify a slope or a height", vbOKOnly, "Civil Site Design")
            Return False
        End If
        Select Case Trim(txtdSlope.Text)
            Case Is <> ""
                ' The magnitude is tested, so -2 passes but 0.0005 is rejected; height gets no
                ' such check.
                If Math.Abs(Val(txtdSlope.Text)) < 0.001 Then
                    MsgBox("Please specify a slope > 0.001", vbOKOnly, "Civil Site Design")
                    Return False
                End If
        End Select

        Return True
    End Function

End Class

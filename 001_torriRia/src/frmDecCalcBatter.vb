' Edits one batter record held in passedInClass. On load the form fills the go-to list from
' gotoList, copies the record into the controls, and then calls belvetecTrans.evaluateForm. OK
' closes the dialog only when checkData passes. Edited values reach passedInClass only through
' readfromform, which this form never calls itself. Slope and height are alternatives, and useHt
' records which one is in force: 0 for slope, 1 for height.
Option Compare Text
Public Class frmDecCalcBatter
    Public passedInClass As clsDecTablebatter
    Public gotoList As List(Of String)
    Private Sub frmDecCalcWidthXFall_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        fillGoToCombo()
        writetoform()
        belvetecTrans.evaluateForm(Me, True)
    End Sub
    Public Sub fillGoToCombo()
        cboGoTo.Items.Clear()
        For Each sLine As String In gotoList
            cboGoTo.Items.Add(sLine)
        Next
        ' Each insert goes at index 0, pushing earlier items down, so the final order is blank,
        ' "Next Line", "END Batter", then the gotoList entries.
        cboGoTo.Items.Insert(0, "END Batter")
        cboGoTo.Items.Insert(0, "Next Line")
        cboGoTo.Items.Insert(0, " ")
    End Sub
    Public Sub readfromform()
        With passedInClass
            .cboGoTo = cboGoTo.Text
            .cboSurface = cboSurface.Text
            .txtdStrip = myUVal(txtdStrip.Text)
            .txtdOffset = myUVal(txtdOffset.Text)
            .txtSComment = txtSComment.Text
            .txtSCode = txtSCode.Text
            .chkDecBatPlotFlag = readCheckBox01(chkDecBatPlotFlag)
            ' A non-blank slope wins over the height. The field not chosen is left untouched on
            ' the record.
            If Trim(txtdSlope.Text) <> "" Then
                .txtdSlope = myUVal(txtdSlope.Text)
                .useHt = 0
            Else
                .txtDHeight = myUVal(txtDHeight.Text)
                .useHt = 1
            End If
            .txtDWidth = myUVal(txtDWidth.Text)
        End With
    End Sub
    Public Sub writetoform()
        With passedInClass
            cboGoTo.Text = .cboGoTo
            cboSurface.Text = .cboSurface
            txtdStrip.Text = Trim(Format(.txtdStrip, "#####0.###"))
            txtdOffset.Text = Trim(Format(.txtdOffset, "#####0.###"))
            txtSComment.Text = .txtSComment
            txtSCode.Text = .txtSCode
            ' A useHt of 1 shows the height. Any other value, including 0, shows the slope.
            ' Blanking the other box lets readfromform pick the same mode again.
            Select Case .useHt
                Case 1
                    txtDHeight.Text = Trim(myUtility.fPbFormat(.txtDHeight, 10, 3))
                    txtdSlope.Text = ""
                Case Else
                    txtdSlope.Text = Trim(myUtility.fPbFormat(.txtdSlope, 10, 3))
                    txtDHeight.Text = ""
            End Select
            txtDWidth.Text = Trim(Format(.txtDWidth, "#####0.###"))
            SetCheckBox01(.chkDecBatPlotFlag, chkDecBatPlotFlag)
        End With
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' On failure DialogResult stays unset, so the dialog remains open after the message.
        If checkData() = True Then
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    Public Function checkData() As Boolean
        If myUVal(txtDWidth.Text) < 0.001 Then
            MsgBox("Please specify a width > zero", , "Civil Site Design"): Return False
        End If
        If Trim(txtDHeight.Text) = "" And Trim(txtdSlope.Text) = "" Then
            MsgBox("Please specify a slope or a height", , "Civil Site Design"): Return False
        Else
            Dim iUseHt As Integer
            If Trim(txtdSlope.Text) <> "" Then
                iUseHt = 0
            Else
                iUseHt = 1
            End If
            Select Case iUseHt
                Case 0
                    ' Only slope mode checks the size of the value. A slope of -0.5 passes and
                    ' -0.0005 fails, while a height of zero is accepted.
                    If Math.Abs(myUVal(txtdSlope.Text)) < 0.001 Then
                        MsgBox("Please specify a slope > 0.001", , "Civil Site Design"): Return False
                    End If
            End Select
            ' This check is reached only when a slope or height was given.
            If Trim(txtSCode.Text) = "" Then
                MsgBox("Please enter a code", , "Civil Site Design"): Return False
            End If
        End If
        Return True
    End Function

End Class

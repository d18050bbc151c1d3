' A dialog for editing a clsDecTableWidthXFall object. Load copies the object's fields into the
' controls, and OK checks the code and width before closing with DialogResult.OK. readfromform
' copies the edited values back into the object, but none of the dialog's own handlers call it.
Option Compare Text

Public Class frmDecCalcWidthXFall
    Public passedInClass As clsDecTableWidthXFall
    Public gotoList As List(Of String)


    Private Sub frmDecCalcWidthXFall_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' passedInClass must be assigned before the form loads, because writetoform reads it here.
        Call writetoform()

        Call belvetecTrans.evaluateForm(Me)

    End Sub

    Sub readfromform()
        With passedInClass

            .txtSComment = txtSComment.Text
            .txtSCode = txtSCode.Text
            .txtDWidth = Val(txtDWidth.Text)
            .chkDecBatPlotFlag = readCheckBox01(chkDecBatPlotFlag)
            ' Cross fall wins when both boxes are filled. Only the chosen value is written; the
            ' other field keeps its previous value.
            If Trim(txtdCrossFall.Text) <> "" Then
                .txtdCrossFall = Val(txtdCrossFall.Text)
                .useHt = 0
            Else
                .txtDHeight = Val(txtDHeight.Text)
                .useHt = 1
            End If

        End With

    End Sub

    Sub writetoform()
        With passedInClass

            txtSComment.Text = .txtSComment
            txtSCode.Text = .txtSCode

            txtDWidth.Text = Trim(myUtility.fPbFormat(.txtDWidth, 10, 3))


            SetCheckBox01(.chkDecBatPlotFlag, chkDecBatPlotFlag)

            ' useHt 1 shows the height box. Any other value, 0 included, shows the cross fall box.
            ' This mirrors readfromform, so the mode survives a round trip.
            Select Case .useHt
                Case 1
                    txtDHeight.Text = Trim(myUtility.fPbFormat(.txtDHeight, 10, 3))
                    txtdCrossFall.Text = ""
                Case Else
                    txtdCrossFall.Text = Trim(myUtility.fPbFormat(.txtdCrossFall, 10, 3))
                    txtDHeight.Text = ""
            End Select

        End With
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim bret As Boolean

        ' When the check fails, DialogResult stays unset, so the dialog remains open.
        bret = checkData()
        If bret = False Then
            Exit Sub
        End If

        DialogResult = DialogResult.OK

    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Shows at most one message, because a blank code exits before the width is checked.
    ''' </summary>
    Function checkData() As Boolean
        Dim inval As Double

        checkData = True

        If Trim(txtSCode.Text) = "" Then
            Call MsgBox("Error. Code is blank", MsgBoxStyle.OkOnly, "Civil Site Design")
            checkData = False
            Exit Function
        End If

        ' Val reads only a leading number, so "abc" gives 0 and is rejected, while "2.5m" is
        ' accepted as 2.5.
        inval = Val(txtDWidth.Text)
        If inval <= 0 Then
            Call MsgBox("Error. Width must be > 0", MsgBoxStyle.OkOnly, "Civil Site Design")
            checkData = False
        End If

    End Function


End Class

' A dialog edits a clsDecTableWidthSlope supplied by the caller. On load, writetoform copies its
' comment, code, width, plot flag and either slope or height into the controls. readfromform
' copies them back, but no handler in this form calls it. OK closes the dialog only after
' checkData accepts a nonblank code and a positive width.
Option Compare Text
Imports System.Windows.Forms
Imports torriRia.modStandardRoutines

Public Class frmDecCalcWidthSlope
    ''' <summary>
    ''' Must be set before the form loads, because Load reads it through writetoform.
    ''' </summary>
    Public passedInClass As clsDecTableWidthSlope
    Public gotoList As List(Of String)
    Private Sub frmDecCalcWidthSlope_Load(sender As Object, e As EventArgs) Handles Me.Load

        writetoform()
        belvetecTrans.evaluateForm(Me)

    End Sub
    Public Sub readfromform()
        With passedInClass
            .txtSComment = txtSComment.Text
            .txtSCode = txtSCode.Text
            .txtDWidth = Val(txtDWidth.Text)
            .chkDecBatPlotFlag = readCheckBox01(chkDecBatPlotFlag)
            ' A nonblank slope wins and leaves txtDHeight unchanged. With slope "2" and height
            ' "5", slope 2 is stored with useHT 0.
            If Trim(txtdSlope.Text) <> "" Then
                .txtdSlope = Val(txtdSlope.Text)
                .useHT = 0
            Else
                .txtDHeight = Val(txtDHeight.Text)
                .useHT = 1
            End If
        End With
    End Sub
    Public Sub writetoform()

        With passedInClass
            txtSComment.Text = .txtSComment
            txtSCode.Text = .txtSCode
            txtDWidth.Text = Trim(myUtility.fPbFormat(.txtDWidth, 10, 3))
            SetCheckBox01(.chkDecBatPlotFlag, chkDecBatPlotFlag)

            Select Case .useHT
                Case 1
                    'height
                    txtDHeight.Text = Trim(myUtility.fPbFormat(.txtDHeight, 10, 3))
                    txtdSlope.Text = ""
                Case Else
                    'slope
                    If Math.Abs(.txtdSlope) > 0.0001 Then
                        txtdSlope.Text = Trim(myUtility.fPbFormat(.txtdSlope, 10, 3))
                    Else
                        txtdSlope.Text = ""
                    End If

                    txtDHeight.Text = ""
            End Select
        End With

    End Sub
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click

        ' A failed check leaves DialogResult unset, so the dialog stays open.
        If checkData() = False Then
            Exit Sub
        End If

        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public Function checkData() As Boolean

        checkData = False

        If Trim(txtSCode.Text) = "" Then
            MsgBox("Error. Code is blank", vbOKOnly, "Civil Site Design")
            Exit Function
        End If

        ' Val reads only a leading number, so "abc" gives 0 and is rejected.
        If Val(txtDWidth.Text) <= 0 Then
            MsgBox("Error. Width must be > 0", vbOKOnly, "Civil Site Design")
            Exit Function
        End If

        checkData = True

    End Function

End Class

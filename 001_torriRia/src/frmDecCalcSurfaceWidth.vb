' Dialog for editing one surface-width entry: loading copies the passed-in object's fields into
' the controls, and OK closes the dialog only after validation passes; readfromform copies edited
' values back into that object but is not called within this form.
Option Compare Text
Public Class frmDecCalcSurfaceWidth
    Public passedInClass As clsDecTableSurfaceWidth
    Public gotoList As List(Of String)
    Private Sub frmDecCalcSurfaceWidth_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' passedInClass must be set before the form loads, because writetoform reads its fields
        ' directly.
        Call writetoform()

        belvetecTrans.evaluateForm(Me, True)
    End Sub

    Private Sub frmDecCalcWidthSlope_Load(sender As System.Object, e As System.EventArgs) Handles Me.Load

    End Sub

    Sub readfromform()
        Dim cp1 As clsDecTableSurfaceWidth

        cp1 = passedInClass
        cp1.chkDecBatPlotFlag = readCheckBox01(chkDecBatPlotFlag)

        cp1.cboSurface = cboSurface.Text
        cp1.txtSComment = txtSComment.Text
        cp1.txtSCode = txtSCode.Text
        ' Val reads only the leading numeric part, so non-numeric text is stored as 0.
        cp1.txtDStrip = Val(txtDStrip.Text)
        cp1.txtDWidth = Val(txtDWidth.Text)
    End Sub
    Sub writetoform()
        Dim cp1 As clsDecTableSurfaceWidth

        cp1 = passedInClass
        cboSurface.Text = cp1.cboSurface
        txtSComment.Text = cp1.txtSComment
        txtSCode.Text = cp1.txtSCode
        ' The format gives at most three decimals with no grouping, e.g. 1.23456 shows as "1.235"
        ' and 2.5 as "2.5".
        txtDStrip.Text = Trim(Format(cp1.txtDStrip, "#####0.###"))
        txtDWidth.Text = Trim(Format(cp1.txtDWidth, "#####0.###"))
        SetCheckBox01(cp1.chkDecBatPlotFlag, chkDecBatPlotFlag)
    End Sub

    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        ' When validation fails, DialogResult stays unset, so the dialog remains open for
        ' correction.
        If checkData() = False Then
            Exit Sub
        End If
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Public Function checkData() As Boolean

        ' Blank or non-numeric width text gives 0 from Val, so it is rejected here as well.
        If Val(txtDWidth.Text) <= 0.0 Then
            MsgBox("Error. Width has to be greater than 0", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return False
        End If

        If Trim(txtSCode.Text) = "" Then
            MsgBox("Error. Code is blank", MsgBoxStyle.OkOnly, "Civil Site Design")
            Return False
        End If

        Return True
    End Function


End Class

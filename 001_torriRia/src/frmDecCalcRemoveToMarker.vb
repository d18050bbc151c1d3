' Edits an undo-to-marker settings object in a dialog, so the caller sets passedInClass and
' markerList before showing it, because Load fills the marker list and then copies the object's
' fields onto the controls. OK closes the dialog only after checkData passes, and readfromform
' copies the controls back into the same object.
Option Compare Text

Public Class frmDecCalcRemoveToMarker
    Public passedInClass As clsDecTableUnDoTo
    Public markerList As List(Of String)
    Private Sub frmDecCalcWidthXFall_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Filling the combo first lets writetoform then set its text to the stored marker.
        Call fillGoToCombo()
        Call writetoform()
        Call belvetecTrans.evaluateForm(Me, True)
    End Sub
    Public Sub fillGoToCombo()
        cboMarker.Items.Clear()
        For Each marker As String In markerList
            cboMarker.Items.Add(marker)
        Next
    End Sub
    Public Sub readfromform()
        With passedInClass
            .txtSComment = txtSComment.Text
            ' Val reads the leading number and gives 0 for non-numeric text, so "12abc" stores 12.
            .txtIDeletePoints = CInt(Val(txtIDeletePoints.Text))
            .cboMarker = cboMarker.Text
            ' optDelete codes: 2 is named marker, 1 is last marker, 3 is a point count.
            If optDeleteToNamedMarker.Checked = True Then
                .optDelete = 2
            ElseIf optDeleteToLastMarker.Checked = True Then
                .optDelete = 1
            Else
                .optDelete = 3
            End If
        End With
    End Sub
    Public Sub writetoform()
        With passedInClass
            txtSComment.Text = .txtSComment
            txtIDeletePoints.Text = Trim(Str(.txtIDeletePoints))
            cboMarker.Text = .cboMarker
            If .optDelete = 2 Then
                optDeleteToNamedMarker.Checked = True
            ElseIf .optDelete = 1 Then
                optDeleteToLastMarker.Checked = True
            Else
                optDeletePoints.Checked = True
            End If

        End With
    End Sub
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim goodData As Boolean
        goodData = checkData()
        If goodData = False Then Exit Sub

        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Public Function checkData() As Boolean

        If optDeleteToNamedMarker.Checked = True Then
            If Trim(cboMarker.Text) = "" Then
                MsgBox("Error.  Marker needs to be selected", MsgBoxStyle.OkOnly, "Civil Site Design")
                ' Exit Function returns the default False, so cmdOK keeps the dialog open.
                Exit Function
            End If
        End If


        Return True
    End Function
End Class

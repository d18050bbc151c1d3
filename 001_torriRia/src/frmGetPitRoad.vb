Public Class frmGetPitRoad
    ''' <summary>
    ''' Chooses the road one slot of a structure refers to. The caller sets the structure and the
    ''' road now in the slot, and reads cboRoads.Text after OK.
    ''' </summary>
    Public pitx As Double
    Public pity As Double
    Public pitNo As Integer
    Public currentName As String

    Private Sub frmGetPitRoad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
        lblPit.Text = "Structure " & pitNo & " at " & Trim(Format(pitx, "#########0.000")) & ", " & Trim(Format(pity, "#########0.000"))
        returnCurrentDrawing().comboDict.combos(CStr(comboSpecial.roads2)).fillcombo(cboRoads, True)
        cboRoads.Text = currentName
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

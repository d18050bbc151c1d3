''' <summary>
''' Configure Source of a band's height difference source (clsgenericHtDiff): the two surfaces, the
''' units and the ticks it keeps.
''' </summary>
Public Class frmxsectplotHtDiff

    ''' <summary>
    ''' Must be set before writeToForm or readFromForm, since both read it.
    ''' </summary>
    Public passedInClass As clsgenericHtDiff

    Private Sub frmxsectplotHtDiff_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Call belvetecTrans.evaluateForm(Me)
    End Sub
    Public Sub writeToForm()
        With passedInClass
            cboSurface1.Text = .cboSurface1
            cboSurface2.Text = .cboSurface2
            cboUnits.Text = .cboUnits
            SetCheckBox01(.chkAbsolute, chkAbsolute)
            SetCheckBox01(.chkOffsetsFirstSurface, chkOffsetsFirstSurface)
            SetCheckBox01(.chkOffsets2NDSurface, chkOffsets2NDSurface)
        End With
    End Sub
    Public Sub readFromForm()
        With passedInClass
            .cboSurface1 = cboSurface1.Text
            .cboSurface2 = cboSurface2.Text
            .cboUnits = cboUnits.Text
            .chkAbsolute = readCheckBox01(chkAbsolute)
            .chkOffsetsFirstSurface = readCheckBox01(chkOffsetsFirstSurface)
            .chkOffsets2NDSurface = readCheckBox01(chkOffsets2NDSurface)
        End With
    End Sub
    ''' <summary>
    ''' Fill the lists before writeToForm, since DropDownList combos only keep text that matches an
    ''' item. The surfaces are the band's standard items: [Existing], [Design] and the job's surfaces.
    ''' </summary>
    Sub userForm_Initialize()
        For Each cbo As ComboBox In {cboSurface1, cboSurface2}
            cbo.Items.AddRange({"[Existing]", "[Design]"})
            cbo.Items.AddRange(zdat.mysurface.returnSurfaceListCheckOut.ToArray)
        Next
        cboUnits.Items.AddRange({"M", "CM", "MM"})
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As System.EventArgs) Handles cmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
End Class

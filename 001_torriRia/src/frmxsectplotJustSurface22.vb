''' <summary>
''' Dialog for choosing a surface name and a line layer, both stored in the data of an attached
''' clsfrmXsectplotOtherSUrface20 object. passedInClass must be assigned before writeToForm copies
''' the stored names into the two combos, or before readFromForm copies the combo text back.
''' userForm_Initialize fills the layer combo, then fills the surface combo with surface names and
''' mega surface lines. OK closes the dialog with DialogResult.OK only when checkData finds neither
''' combo blank; otherwise the dialog stays open. Cancel closes it with Cancel.
''' </summary>
Public Class frmxsectplotJustSurface22

    Public passedInClass As clsfrmXsectplotOtherSUrface20

    Private Sub frmxsectplotJustSurface22_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Call belvetecTrans.evaluateForm(Me)
    End Sub
    Public Sub writeToForm()
        With passedInClass.data
            cboSurfaceName.Text = .cboSurfaceName
            cboLineLayer.Text = .cboLineLayer
        End With
    End Sub
    Public Sub readFromForm()
        With passedInClass.data

            .cboSurfaceName = cboSurfaceName.Text
            .cboLineLayer = cboLineLayer.Text
        End With
    End Sub
    Sub userForm_Initialize()
        'as a matter of course...load up the list of layer and surface names to the combos
        Call fillLayerlistCombo(cboLineLayer)
        zdat.mysurface.fillComboBox(cboSurfaceName, False)
        'mega surface lines
        Call zdat.MegaSurface.addToCombo(cboSurfaceName)

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As System.EventArgs) Handles cmdOK.Click
        If checkData() = False Then Exit Sub
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Function checkData() As Boolean

        If comboIsBlank(cboSurfaceName, "Please select a surface") = True Then Return False
        If comboIsBlank(cboLineLayer, "Please select a line layer") = True Then Return False

        Return True
    End Function
End Class

''' <summary>
''' Load lists the names of the drawing's pipe networks whose type matches specifiedtype. OK does
''' nothing until a name is selected, and double-clicking a name goes through the same check.
''' </summary>
Public Class frmDrainSelectNetwork
    ''' <summary>The kind of network asked for; networkName is the chosen name after OK.</summary>
    Public specifiedtype As modEnums.pipesEnumNew
    Public networkName As String = ""

    Private Sub frmDrainSelectNetwork_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        belvetecTrans.evaluateForm(Me, True)
        lstNetworks.Items.Clear()
        For Each network As clsDrainNetwork1 In ytestRoutineMod1.drawingData.pipenetworks.networks
            ' Val reads the type text as a number. Non-numeric text gives 0, so such a network is
            ' listed only when specifiedtype is 0.
            If Val(network.cboNetworkType.text) <> specifiedtype Then Continue For
            lstNetworks.Items.Add(network.txtsNetworkName.text)
        Next
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If lstNetworks.SelectedItem Is Nothing Then Exit Sub
        networkName = lstNetworks.SelectedItem
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub lstNetworks_DoubleClick(sender As Object, e As EventArgs) Handles lstNetworks.DoubleClick
        cmdOK.PerformClick()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

''' <summary>
''' Load shows every name in fullList, or nothing when it is Nothing. OK rebuilds deleteList from
''' the ticked names only, while Cancel leaves deleteList as it was.
''' </summary>
Public Class frmDeleteNOD
    ''' <summary>All entry names; on OK deleteList holds the ticked ones.</summary>
    Public fullList As List(Of String)
    Public deleteList As New List(Of String)

    Private Sub frmDeleteNOD_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lstNames.Items.Clear()
        If fullList IsNot Nothing Then lstNames.Items.AddRange(fullList.ToArray)
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        deleteList = New List(Of String)
        For Each name As String In lstNames.CheckedItems
            deleteList.Add(name)
        Next
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
End Class

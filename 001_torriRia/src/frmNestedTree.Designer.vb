<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNestedTree
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdEdit = New System.Windows.Forms.Button()
        Me.cmdCopy = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdXMLLoad = New System.Windows.Forms.Button()
        Me.CMDxmlsAVE = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'TreeView1
        Me.TreeView1.Location = New System.Drawing.Point(12, 12)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(460, 180)
        Me.TreeView1.TabIndex = 0
        'cmdAdd
        Me.cmdAdd.Location = New System.Drawing.Point(12, 198)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(110, 23)
        Me.cmdAdd.TabIndex = 1
        Me.cmdAdd.Text = "Add band"
        Me.cmdAdd.UseVisualStyleBackColor = True
        'cmdEdit
        Me.cmdEdit.Location = New System.Drawing.Point(12, 227)
        Me.cmdEdit.Name = "cmdEdit"
        Me.cmdEdit.Size = New System.Drawing.Size(110, 23)
        Me.cmdEdit.TabIndex = 2
        Me.cmdEdit.Text = "Edit"
        Me.cmdEdit.UseVisualStyleBackColor = True
        'cmdCopy
        Me.cmdCopy.Location = New System.Drawing.Point(12, 256)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(110, 23)
        Me.cmdCopy.TabIndex = 3
        Me.cmdCopy.Text = "Copy"
        Me.cmdCopy.UseVisualStyleBackColor = True
        'cmdDelete
        Me.cmdDelete.Location = New System.Drawing.Point(12, 285)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(110, 23)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        'cmdXMLLoad
        Me.cmdXMLLoad.Location = New System.Drawing.Point(12, 314)
        Me.cmdXMLLoad.Name = "cmdXMLLoad"
        Me.cmdXMLLoad.Size = New System.Drawing.Size(110, 23)
        Me.cmdXMLLoad.TabIndex = 5
        Me.cmdXMLLoad.Text = "Load from file"
        Me.cmdXMLLoad.UseVisualStyleBackColor = True
        'CMDxmlsAVE
        Me.CMDxmlsAVE.Location = New System.Drawing.Point(12, 343)
        Me.CMDxmlsAVE.Name = "CMDxmlsAVE"
        Me.CMDxmlsAVE.Size = New System.Drawing.Size(110, 23)
        Me.CMDxmlsAVE.TabIndex = 6
        Me.CMDxmlsAVE.Text = "Save to file"
        Me.CMDxmlsAVE.UseVisualStyleBackColor = True
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(397, 378)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'frmNestedTree
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(484, 413)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.CMDxmlsAVE)
        Me.Controls.Add(Me.cmdXMLLoad)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdCopy)
        Me.Controls.Add(Me.cmdEdit)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.TreeView1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNestedTree"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Plot Bands"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdEdit As System.Windows.Forms.Button
    Friend WithEvents cmdCopy As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents cmdXMLLoad As System.Windows.Forms.Button
    Friend WithEvents CMDxmlsAVE As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class

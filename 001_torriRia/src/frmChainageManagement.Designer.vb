<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChainageManagement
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
        Me.lblLstChainageLists = New System.Windows.Forms.Label()
        Me.lstChainageLists = New System.Windows.Forms.ListBox()
        Me.lblTxtNewName = New System.Windows.Forms.Label()
        Me.txtNewName = New System.Windows.Forms.TextBox()
        Me.cmdNew = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.flexChainages = New System.Windows.Forms.DataGridView()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblLstChainageLists
        Me.lblLstChainageLists.AutoSize = True
        Me.lblLstChainageLists.Location = New System.Drawing.Point(12, 15)
        Me.lblLstChainageLists.Name = "lblLstChainageLists"
        Me.lblLstChainageLists.TabIndex = 0
        Me.lblLstChainageLists.Text = "Chainage lists"
        'lstChainageLists
        Me.lstChainageLists.Location = New System.Drawing.Point(172, 12)
        Me.lstChainageLists.Name = "lstChainageLists"
        Me.lstChainageLists.Size = New System.Drawing.Size(300, 130)
        Me.lstChainageLists.TabIndex = 1
        Me.lstChainageLists.FormattingEnabled = True
        'lblTxtNewName
        Me.lblTxtNewName.AutoSize = True
        Me.lblTxtNewName.Location = New System.Drawing.Point(12, 151)
        Me.lblTxtNewName.Name = "lblTxtNewName"
        Me.lblTxtNewName.TabIndex = 2
        Me.lblTxtNewName.Text = "New list name"
        'txtNewName
        Me.txtNewName.Location = New System.Drawing.Point(172, 148)
        Me.txtNewName.Name = "txtNewName"
        Me.txtNewName.Size = New System.Drawing.Size(300, 21)
        Me.txtNewName.TabIndex = 3
        'cmdNew
        Me.cmdNew.Location = New System.Drawing.Point(12, 175)
        Me.cmdNew.Name = "cmdNew"
        Me.cmdNew.Size = New System.Drawing.Size(110, 23)
        Me.cmdNew.TabIndex = 4
        Me.cmdNew.Text = "Add list"
        Me.cmdNew.UseVisualStyleBackColor = True
        'cmdDelete
        Me.cmdDelete.Location = New System.Drawing.Point(12, 204)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(110, 23)
        Me.cmdDelete.TabIndex = 5
        Me.cmdDelete.Text = "Delete list"
        Me.cmdDelete.UseVisualStyleBackColor = True
        'flexChainages
        Me.flexChainages.Location = New System.Drawing.Point(12, 233)
        Me.flexChainages.Name = "flexChainages"
        Me.flexChainages.Size = New System.Drawing.Size(460, 180)
        Me.flexChainages.TabIndex = 6
        Me.flexChainages.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(397, 425)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(314, 425)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmChainageManagement
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(484, 460)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.flexChainages)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdNew)
        Me.Controls.Add(Me.txtNewName)
        Me.Controls.Add(Me.lblTxtNewName)
        Me.Controls.Add(Me.lstChainageLists)
        Me.Controls.Add(Me.lblLstChainageLists)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmChainageManagement"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Chainage Lists"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblLstChainageLists As System.Windows.Forms.Label
    Friend WithEvents lstChainageLists As System.Windows.Forms.ListBox
    Friend WithEvents lblTxtNewName As System.Windows.Forms.Label
    Friend WithEvents txtNewName As System.Windows.Forms.TextBox
    Friend WithEvents cmdNew As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents flexChainages As System.Windows.Forms.DataGridView
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCodeGroups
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
        Me.lblCboGroup = New System.Windows.Forms.Label()
        Me.cboGroup = New System.Windows.Forms.ComboBox()
        Me.lblTxtNewGroup = New System.Windows.Forms.Label()
        Me.txtNewGroup = New System.Windows.Forms.TextBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.flexCodes = New System.Windows.Forms.DataGridView()
        Me.colCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPlotStyle = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblCboGroup
        Me.lblCboGroup.AutoSize = True
        Me.lblCboGroup.Location = New System.Drawing.Point(12, 15)
        Me.lblCboGroup.Name = "lblCboGroup"
        Me.lblCboGroup.TabIndex = 0
        Me.lblCboGroup.Text = "Code group"
        'cboGroup
        Me.cboGroup.Location = New System.Drawing.Point(172, 12)
        Me.cboGroup.Name = "cboGroup"
        Me.cboGroup.Size = New System.Drawing.Size(320, 21)
        Me.cboGroup.TabIndex = 1
        Me.cboGroup.FormattingEnabled = True
        Me.cboGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblTxtNewGroup
        Me.lblTxtNewGroup.AutoSize = True
        Me.lblTxtNewGroup.Location = New System.Drawing.Point(12, 42)
        Me.lblTxtNewGroup.Name = "lblTxtNewGroup"
        Me.lblTxtNewGroup.TabIndex = 2
        Me.lblTxtNewGroup.Text = "New group name"
        'txtNewGroup
        Me.txtNewGroup.Location = New System.Drawing.Point(172, 39)
        Me.txtNewGroup.Name = "txtNewGroup"
        Me.txtNewGroup.Size = New System.Drawing.Size(320, 21)
        Me.txtNewGroup.TabIndex = 3
        'cmdAdd
        Me.cmdAdd.Location = New System.Drawing.Point(12, 66)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(110, 23)
        Me.cmdAdd.TabIndex = 4
        Me.cmdAdd.Text = "Add group"
        Me.cmdAdd.UseVisualStyleBackColor = True
        'cmdDelete
        Me.cmdDelete.Location = New System.Drawing.Point(12, 95)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(110, 23)
        Me.cmdDelete.TabIndex = 5
        Me.cmdDelete.Text = "Delete group"
        Me.cmdDelete.UseVisualStyleBackColor = True
        'flexCodes
        Me.flexCodes.Location = New System.Drawing.Point(12, 124)
        Me.flexCodes.Name = "flexCodes"
        Me.flexCodes.Size = New System.Drawing.Size(480, 180)
        Me.flexCodes.TabIndex = 6
        Me.flexCodes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexCodes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCode, Me.colPlotStyle})
        'colCode
        Me.colCode.HeaderText = "Code"
        Me.colCode.Name = "colCode"
        'colPlotStyle
        Me.colPlotStyle.HeaderText = "Label style"
        Me.colPlotStyle.Name = "colPlotStyle"
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(417, 316)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 7
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(334, 316)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 8
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmCodeGroups
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(504, 351)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.flexCodes)
        Me.Controls.Add(Me.cmdDelete)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.txtNewGroup)
        Me.Controls.Add(Me.lblTxtNewGroup)
        Me.Controls.Add(Me.cboGroup)
        Me.Controls.Add(Me.lblCboGroup)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCodeGroups"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Code Groups"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblCboGroup As System.Windows.Forms.Label
    Friend WithEvents cboGroup As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtNewGroup As System.Windows.Forms.Label
    Friend WithEvents txtNewGroup As System.Windows.Forms.TextBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdDelete As System.Windows.Forms.Button
    Friend WithEvents flexCodes As System.Windows.Forms.DataGridView
    Friend WithEvents colCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colPlotStyle As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

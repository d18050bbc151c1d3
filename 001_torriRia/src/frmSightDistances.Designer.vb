<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSightDistances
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
        Me.lblCboCurrentItem = New System.Windows.Forms.Label()
        Me.cboCurrentItem = New System.Windows.Forms.ComboBox()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.cmdDeleteStyle = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtsDescription = New System.Windows.Forms.TextBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.flexSpeeds = New System.Windows.Forms.DataGridView()
        Me.colSpeed = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colStop = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMan = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOver = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        'lblCboCurrentItem
        Me.lblCboCurrentItem.AutoSize = True
        Me.lblCboCurrentItem.Location = New System.Drawing.Point(12, 15)
        Me.lblCboCurrentItem.Name = "lblCboCurrentItem"
        Me.lblCboCurrentItem.TabIndex = 0
        Me.lblCboCurrentItem.Text = "Table"
        'cboCurrentItem
        Me.cboCurrentItem.Location = New System.Drawing.Point(172, 12)
        Me.cboCurrentItem.Name = "cboCurrentItem"
        Me.cboCurrentItem.Size = New System.Drawing.Size(300, 21)
        Me.cboCurrentItem.TabIndex = 1
        Me.cboCurrentItem.FormattingEnabled = True
        Me.cboCurrentItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'cmdAdd
        Me.cmdAdd.Location = New System.Drawing.Point(12, 39)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(110, 23)
        Me.cmdAdd.TabIndex = 2
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.UseVisualStyleBackColor = True
        'cmdDeleteStyle
        Me.cmdDeleteStyle.Location = New System.Drawing.Point(12, 68)
        Me.cmdDeleteStyle.Name = "cmdDeleteStyle"
        Me.cmdDeleteStyle.Size = New System.Drawing.Size(110, 23)
        Me.cmdDeleteStyle.TabIndex = 3
        Me.cmdDeleteStyle.Text = "Delete"
        Me.cmdDeleteStyle.UseVisualStyleBackColor = True
        'Label1
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Description"
        'txtsDescription
        Me.txtsDescription.Location = New System.Drawing.Point(12, 123)
        Me.txtsDescription.Name = "txtsDescription"
        Me.txtsDescription.Size = New System.Drawing.Size(460, 21)
        Me.txtsDescription.TabIndex = 5
        'GroupBox1
        Me.GroupBox1.Location = New System.Drawing.Point(12, 150)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(460, 212)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.Text = "Speeds"
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Controls.Add(Me.flexSpeeds)
        'flexSpeeds
        Me.flexSpeeds.Location = New System.Drawing.Point(10, 20)
        Me.flexSpeeds.Name = "flexSpeeds"
        Me.flexSpeeds.Size = New System.Drawing.Size(440, 180)
        Me.flexSpeeds.TabIndex = 7
        Me.flexSpeeds.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexSpeeds.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSpeed, Me.colStop, Me.colMan, Me.colOver})
        'colSpeed
        Me.colSpeed.HeaderText = "Speed"
        Me.colSpeed.Name = "colSpeed"
        'colStop
        Me.colStop.HeaderText = "Stopping"
        Me.colStop.Name = "colStop"
        'colMan
        Me.colMan.HeaderText = "Manoeuvre"
        Me.colMan.Name = "colMan"
        'colOver
        Me.colOver.HeaderText = "Overtaking"
        Me.colOver.Name = "colOver"
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(397, 374)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdApply
        Me.cmdApply.Location = New System.Drawing.Point(314, 374)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(75, 23)
        Me.cmdApply.TabIndex = 9
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(231, 374)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 10
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmSightDistances
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(484, 409)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.txtsDescription)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmdDeleteStyle)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cboCurrentItem)
        Me.Controls.Add(Me.lblCboCurrentItem)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSightDistances"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Sight Distance Tables"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblCboCurrentItem As System.Windows.Forms.Label
    Friend WithEvents cboCurrentItem As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdDeleteStyle As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtsDescription As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents flexSpeeds As System.Windows.Forms.DataGridView
    Friend WithEvents colSpeed As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colStop As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMan As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOver As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProfileManagerSimple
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
        Me.lblTxtsProfileName = New System.Windows.Forms.Label()
        Me.txtsProfileName = New System.Windows.Forms.TextBox()
        Me.lblCboCode = New System.Windows.Forms.Label()
        Me.cboCode = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdApply = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblTxtsProfileName
        Me.lblTxtsProfileName.AutoSize = True
        Me.lblTxtsProfileName.Location = New System.Drawing.Point(12, 15)
        Me.lblTxtsProfileName.Name = "lblTxtsProfileName"
        Me.lblTxtsProfileName.TabIndex = 0
        Me.lblTxtsProfileName.Text = "Profile name"
        'txtsProfileName
        Me.txtsProfileName.Location = New System.Drawing.Point(172, 12)
        Me.txtsProfileName.Name = "txtsProfileName"
        Me.txtsProfileName.Size = New System.Drawing.Size(190, 21)
        Me.txtsProfileName.TabIndex = 1
        'lblCboCode
        Me.lblCboCode.AutoSize = True
        Me.lblCboCode.Location = New System.Drawing.Point(12, 42)
        Me.lblCboCode.Name = "lblCboCode"
        Me.lblCboCode.TabIndex = 2
        Me.lblCboCode.Text = "Code"
        'cboCode
        Me.cboCode.Location = New System.Drawing.Point(172, 39)
        Me.cboCode.Name = "cboCode"
        Me.cboCode.Size = New System.Drawing.Size(190, 21)
        Me.cboCode.TabIndex = 3
        Me.cboCode.FormattingEnabled = True
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(287, 72)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdApply
        Me.cmdApply.Location = New System.Drawing.Point(204, 72)
        Me.cmdApply.Name = "cmdApply"
        Me.cmdApply.Size = New System.Drawing.Size(75, 23)
        Me.cmdApply.TabIndex = 5
        Me.cmdApply.Text = "Apply"
        Me.cmdApply.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(121, 72)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 6
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmProfileManagerSimple
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(374, 107)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdApply)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cboCode)
        Me.Controls.Add(Me.lblCboCode)
        Me.Controls.Add(Me.txtsProfileName)
        Me.Controls.Add(Me.lblTxtsProfileName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProfileManagerSimple"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Profile"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblTxtsProfileName As System.Windows.Forms.Label
    Friend WithEvents txtsProfileName As System.Windows.Forms.TextBox
    Friend WithEvents lblCboCode As System.Windows.Forms.Label
    Friend WithEvents cboCode As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdApply As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

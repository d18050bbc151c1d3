<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGetPitRoad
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
        Me.lblPit = New System.Windows.Forms.Label()
        Me.lblCboRoads = New System.Windows.Forms.Label()
        Me.cboRoads = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblPit
        Me.lblPit.AutoSize = True
        Me.lblPit.Location = New System.Drawing.Point(12, 12)
        Me.lblPit.Name = "lblPit"
        Me.lblPit.TabIndex = 0
        Me.lblPit.Text = "Structure"
        'lblCboRoads
        Me.lblCboRoads.AutoSize = True
        Me.lblCboRoads.Location = New System.Drawing.Point(12, 41)
        Me.lblCboRoads.Name = "lblCboRoads"
        Me.lblCboRoads.TabIndex = 1
        Me.lblCboRoads.Text = "Road"
        'cboRoads
        Me.cboRoads.Location = New System.Drawing.Point(172, 38)
        Me.cboRoads.Name = "cboRoads"
        Me.cboRoads.Size = New System.Drawing.Size(190, 21)
        Me.cboRoads.TabIndex = 2
        Me.cboRoads.FormattingEnabled = True
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(287, 71)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 3
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(204, 71)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmGetPitRoad
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(374, 106)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cboRoads)
        Me.Controls.Add(Me.lblCboRoads)
        Me.Controls.Add(Me.lblPit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGetPitRoad"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Road for Structure"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblPit As System.Windows.Forms.Label
    Friend WithEvents lblCboRoads As System.Windows.Forms.Label
    Friend WithEvents cboRoads As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

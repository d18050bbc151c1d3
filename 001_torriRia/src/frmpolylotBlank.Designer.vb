<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmpolylotBlank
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
        Me.frameBlank = New System.Windows.Forms.GroupBox()
        Me.lblNoElevation = New System.Windows.Forms.Label()
        Me.frameBlank.SuspendLayout()
        Me.SuspendLayout()
        'frameBlank
        Me.frameBlank.Location = New System.Drawing.Point(12, 12)
        Me.frameBlank.Name = "frameBlank"
        Me.frameBlank.Size = New System.Drawing.Size(350, 52)
        Me.frameBlank.TabIndex = 0
        Me.frameBlank.Text = "No Elevation"
        Me.frameBlank.TabStop = False
        Me.frameBlank.Controls.Add(Me.lblNoElevation)
        'lblNoElevation
        Me.lblNoElevation.AutoSize = True
        Me.lblNoElevation.Location = New System.Drawing.Point(10, 20)
        Me.lblNoElevation.Name = "lblNoElevation"
        Me.lblNoElevation.TabIndex = 1
        Me.lblNoElevation.Text = "The point takes no elevation"
        'frmpolylotBlank
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 76)
        Me.Controls.Add(Me.frameBlank)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmpolylotBlank"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "No Elevation"
        Me.frameBlank.ResumeLayout(False)
        Me.frameBlank.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents frameBlank As System.Windows.Forms.GroupBox
    Friend WithEvents lblNoElevation As System.Windows.Forms.Label
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class fmrPolyLotByElevation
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
        Me.frameElevation = New System.Windows.Forms.GroupBox()
        Me.lblTxtSpecifiedElevation = New System.Windows.Forms.Label()
        Me.txtSpecifiedElevation = New System.Windows.Forms.TextBox()
        Me.chkOmit = New System.Windows.Forms.CheckBox()
        Me.frameElevation.SuspendLayout()
        Me.SuspendLayout()
        'frameElevation
        Me.frameElevation.Location = New System.Drawing.Point(12, 12)
        Me.frameElevation.Name = "frameElevation"
        Me.frameElevation.Size = New System.Drawing.Size(350, 79)
        Me.frameElevation.TabIndex = 0
        Me.frameElevation.Text = "Specified Elevation"
        Me.frameElevation.TabStop = False
        Me.frameElevation.Controls.Add(Me.lblTxtSpecifiedElevation)
        Me.frameElevation.Controls.Add(Me.txtSpecifiedElevation)
        Me.frameElevation.Controls.Add(Me.chkOmit)
        'lblTxtSpecifiedElevation
        Me.lblTxtSpecifiedElevation.AutoSize = True
        Me.lblTxtSpecifiedElevation.Location = New System.Drawing.Point(10, 23)
        Me.lblTxtSpecifiedElevation.Name = "lblTxtSpecifiedElevation"
        Me.lblTxtSpecifiedElevation.TabIndex = 1
        Me.lblTxtSpecifiedElevation.Text = "Elevation"
        'txtSpecifiedElevation
        Me.txtSpecifiedElevation.Location = New System.Drawing.Point(170, 20)
        Me.txtSpecifiedElevation.Name = "txtSpecifiedElevation"
        Me.txtSpecifiedElevation.Size = New System.Drawing.Size(170, 21)
        Me.txtSpecifiedElevation.TabIndex = 2
        'chkOmit
        Me.chkOmit.AutoSize = True
        Me.chkOmit.Location = New System.Drawing.Point(10, 47)
        Me.chkOmit.Name = "chkOmit"
        Me.chkOmit.TabIndex = 3
        Me.chkOmit.Text = "Omit"
        Me.chkOmit.UseVisualStyleBackColor = True
        'fmrPolyLotByElevation
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 103)
        Me.Controls.Add(Me.frameElevation)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "fmrPolyLotByElevation"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Specified Elevation"
        Me.frameElevation.ResumeLayout(False)
        Me.frameElevation.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents frameElevation As System.Windows.Forms.GroupBox
    Friend WithEvents lblTxtSpecifiedElevation As System.Windows.Forms.Label
    Friend WithEvents txtSpecifiedElevation As System.Windows.Forms.TextBox
    Friend WithEvents chkOmit As System.Windows.Forms.CheckBox
End Class

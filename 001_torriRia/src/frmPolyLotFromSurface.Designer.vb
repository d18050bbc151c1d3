<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPolyLotFromSurface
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
        Me.frameSurface = New System.Windows.Forms.GroupBox()
        Me.lblCboSurface = New System.Windows.Forms.Label()
        Me.cboSurface = New System.Windows.Forms.ComboBox()
        Me.lblTxtSurfaceDeltaz = New System.Windows.Forms.Label()
        Me.txtSurfaceDeltaz = New System.Windows.Forms.TextBox()
        Me.chkOmit = New System.Windows.Forms.CheckBox()
        Me.frameSurface.SuspendLayout()
        Me.SuspendLayout()
        'frameSurface
        Me.frameSurface.Location = New System.Drawing.Point(12, 12)
        Me.frameSurface.Name = "frameSurface"
        Me.frameSurface.Size = New System.Drawing.Size(350, 106)
        Me.frameSurface.TabIndex = 0
        Me.frameSurface.Text = "From Surface"
        Me.frameSurface.TabStop = False
        Me.frameSurface.Controls.Add(Me.lblCboSurface)
        Me.frameSurface.Controls.Add(Me.cboSurface)
        Me.frameSurface.Controls.Add(Me.lblTxtSurfaceDeltaz)
        Me.frameSurface.Controls.Add(Me.txtSurfaceDeltaz)
        Me.frameSurface.Controls.Add(Me.chkOmit)
        'lblCboSurface
        Me.lblCboSurface.AutoSize = True
        Me.lblCboSurface.Location = New System.Drawing.Point(10, 23)
        Me.lblCboSurface.Name = "lblCboSurface"
        Me.lblCboSurface.TabIndex = 1
        Me.lblCboSurface.Text = "Surface"
        'cboSurface
        Me.cboSurface.Location = New System.Drawing.Point(170, 20)
        Me.cboSurface.Name = "cboSurface"
        Me.cboSurface.Size = New System.Drawing.Size(170, 21)
        Me.cboSurface.TabIndex = 2
        Me.cboSurface.FormattingEnabled = True
        'lblTxtSurfaceDeltaz
        Me.lblTxtSurfaceDeltaz.AutoSize = True
        Me.lblTxtSurfaceDeltaz.Location = New System.Drawing.Point(10, 50)
        Me.lblTxtSurfaceDeltaz.Name = "lblTxtSurfaceDeltaz"
        Me.lblTxtSurfaceDeltaz.TabIndex = 3
        Me.lblTxtSurfaceDeltaz.Text = "Height above surface"
        'txtSurfaceDeltaz
        Me.txtSurfaceDeltaz.Location = New System.Drawing.Point(170, 47)
        Me.txtSurfaceDeltaz.Name = "txtSurfaceDeltaz"
        Me.txtSurfaceDeltaz.Size = New System.Drawing.Size(170, 21)
        Me.txtSurfaceDeltaz.TabIndex = 4
        'chkOmit
        Me.chkOmit.AutoSize = True
        Me.chkOmit.Location = New System.Drawing.Point(10, 74)
        Me.chkOmit.Name = "chkOmit"
        Me.chkOmit.TabIndex = 5
        Me.chkOmit.Text = "Omit"
        Me.chkOmit.UseVisualStyleBackColor = True
        'frmPolyLotFromSurface
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 130)
        Me.Controls.Add(Me.frameSurface)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPolyLotFromSurface"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "From Surface"
        Me.frameSurface.ResumeLayout(False)
        Me.frameSurface.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents frameSurface As System.Windows.Forms.GroupBox
    Friend WithEvents lblCboSurface As System.Windows.Forms.Label
    Friend WithEvents cboSurface As System.Windows.Forms.ComboBox
    Friend WithEvents lblTxtSurfaceDeltaz As System.Windows.Forms.Label
    Friend WithEvents txtSurfaceDeltaz As System.Windows.Forms.TextBox
    Friend WithEvents chkOmit As System.Windows.Forms.CheckBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPolyLotFrontBack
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
        Me.frameFrontBack = New System.Windows.Forms.GroupBox()
        Me.lblTxtPlateDeltaz = New System.Windows.Forms.Label()
        Me.txtPlateDeltaz = New System.Windows.Forms.TextBox()
        Me.chkOmit = New System.Windows.Forms.CheckBox()
        Me.frameFrontBack.SuspendLayout()
        Me.SuspendLayout()
        'frameFrontBack
        Me.frameFrontBack.Location = New System.Drawing.Point(12, 12)
        Me.frameFrontBack.Name = "frameFrontBack"
        Me.frameFrontBack.Size = New System.Drawing.Size(350, 79)
        Me.frameFrontBack.TabIndex = 0
        Me.frameFrontBack.Text = "From Front and Back"
        Me.frameFrontBack.TabStop = False
        Me.frameFrontBack.Controls.Add(Me.lblTxtPlateDeltaz)
        Me.frameFrontBack.Controls.Add(Me.txtPlateDeltaz)
        Me.frameFrontBack.Controls.Add(Me.chkOmit)
        'lblTxtPlateDeltaz
        Me.lblTxtPlateDeltaz.AutoSize = True
        Me.lblTxtPlateDeltaz.Location = New System.Drawing.Point(10, 23)
        Me.lblTxtPlateDeltaz.Name = "lblTxtPlateDeltaz"
        Me.lblTxtPlateDeltaz.TabIndex = 1
        Me.lblTxtPlateDeltaz.Text = "Height difference"
        'txtPlateDeltaz
        Me.txtPlateDeltaz.Location = New System.Drawing.Point(170, 20)
        Me.txtPlateDeltaz.Name = "txtPlateDeltaz"
        Me.txtPlateDeltaz.Size = New System.Drawing.Size(170, 21)
        Me.txtPlateDeltaz.TabIndex = 2
        'chkOmit
        Me.chkOmit.AutoSize = True
        Me.chkOmit.Location = New System.Drawing.Point(10, 47)
        Me.chkOmit.Name = "chkOmit"
        Me.chkOmit.TabIndex = 3
        Me.chkOmit.Text = "Omit"
        Me.chkOmit.UseVisualStyleBackColor = True
        'frmPolyLotFrontBack
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 103)
        Me.Controls.Add(Me.frameFrontBack)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPolyLotFrontBack"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "From Front and Back"
        Me.frameFrontBack.ResumeLayout(False)
        Me.frameFrontBack.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents frameFrontBack As System.Windows.Forms.GroupBox
    Friend WithEvents lblTxtPlateDeltaz As System.Windows.Forms.Label
    Friend WithEvents txtPlateDeltaz As System.Windows.Forms.TextBox
    Friend WithEvents chkOmit As System.Windows.Forms.CheckBox
End Class

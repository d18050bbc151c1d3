<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPolyLotFromBack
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
        Me.frameBack = New System.Windows.Forms.GroupBox()
        Me.lblTxtBackSlope = New System.Windows.Forms.Label()
        Me.txtBackSlope = New System.Windows.Forms.TextBox()
        Me.lblTxtBackDeltaz = New System.Windows.Forms.Label()
        Me.txtBackDeltaz = New System.Windows.Forms.TextBox()
        Me.chkOmit = New System.Windows.Forms.CheckBox()
        Me.frameBack.SuspendLayout()
        Me.SuspendLayout()
        'frameBack
        Me.frameBack.Location = New System.Drawing.Point(12, 12)
        Me.frameBack.Name = "frameBack"
        Me.frameBack.Size = New System.Drawing.Size(350, 106)
        Me.frameBack.TabIndex = 0
        Me.frameBack.Text = "From Back"
        Me.frameBack.TabStop = False
        Me.frameBack.Controls.Add(Me.lblTxtBackSlope)
        Me.frameBack.Controls.Add(Me.txtBackSlope)
        Me.frameBack.Controls.Add(Me.lblTxtBackDeltaz)
        Me.frameBack.Controls.Add(Me.txtBackDeltaz)
        Me.frameBack.Controls.Add(Me.chkOmit)
        'lblTxtBackSlope
        Me.lblTxtBackSlope.AutoSize = True
        Me.lblTxtBackSlope.Location = New System.Drawing.Point(10, 23)
        Me.lblTxtBackSlope.Name = "lblTxtBackSlope"
        Me.lblTxtBackSlope.TabIndex = 1
        Me.lblTxtBackSlope.Text = "Slope from back"
        'txtBackSlope
        Me.txtBackSlope.Location = New System.Drawing.Point(170, 20)
        Me.txtBackSlope.Name = "txtBackSlope"
        Me.txtBackSlope.Size = New System.Drawing.Size(170, 21)
        Me.txtBackSlope.TabIndex = 2
        'lblTxtBackDeltaz
        Me.lblTxtBackDeltaz.AutoSize = True
        Me.lblTxtBackDeltaz.Location = New System.Drawing.Point(10, 50)
        Me.lblTxtBackDeltaz.Name = "lblTxtBackDeltaz"
        Me.lblTxtBackDeltaz.TabIndex = 3
        Me.lblTxtBackDeltaz.Text = "Height difference"
        'txtBackDeltaz
        Me.txtBackDeltaz.Location = New System.Drawing.Point(170, 47)
        Me.txtBackDeltaz.Name = "txtBackDeltaz"
        Me.txtBackDeltaz.Size = New System.Drawing.Size(170, 21)
        Me.txtBackDeltaz.TabIndex = 4
        'chkOmit
        Me.chkOmit.AutoSize = True
        Me.chkOmit.Location = New System.Drawing.Point(10, 74)
        Me.chkOmit.Name = "chkOmit"
        Me.chkOmit.TabIndex = 5
        Me.chkOmit.Text = "Omit"
        Me.chkOmit.UseVisualStyleBackColor = True
        'frmPolyLotFromBack
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 130)
        Me.Controls.Add(Me.frameBack)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPolyLotFromBack"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "From Back"
        Me.frameBack.ResumeLayout(False)
        Me.frameBack.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents frameBack As System.Windows.Forms.GroupBox
    Friend WithEvents lblTxtBackSlope As System.Windows.Forms.Label
    Friend WithEvents txtBackSlope As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtBackDeltaz As System.Windows.Forms.Label
    Friend WithEvents txtBackDeltaz As System.Windows.Forms.TextBox
    Friend WithEvents chkOmit As System.Windows.Forms.CheckBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPolyLotFromFront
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
        Me.frameFront = New System.Windows.Forms.GroupBox()
        Me.lblTxtFrontSlope = New System.Windows.Forms.Label()
        Me.txtFrontSlope = New System.Windows.Forms.TextBox()
        Me.lblTxtFrontDeltaz = New System.Windows.Forms.Label()
        Me.txtFrontDeltaz = New System.Windows.Forms.TextBox()
        Me.chkOmit = New System.Windows.Forms.CheckBox()
        Me.frameFront.SuspendLayout()
        Me.SuspendLayout()
        'frameFront
        Me.frameFront.Location = New System.Drawing.Point(12, 12)
        Me.frameFront.Name = "frameFront"
        Me.frameFront.Size = New System.Drawing.Size(350, 106)
        Me.frameFront.TabIndex = 0
        Me.frameFront.Text = "From Front"
        Me.frameFront.TabStop = False
        Me.frameFront.Controls.Add(Me.lblTxtFrontSlope)
        Me.frameFront.Controls.Add(Me.txtFrontSlope)
        Me.frameFront.Controls.Add(Me.lblTxtFrontDeltaz)
        Me.frameFront.Controls.Add(Me.txtFrontDeltaz)
        Me.frameFront.Controls.Add(Me.chkOmit)
        'lblTxtFrontSlope
        Me.lblTxtFrontSlope.AutoSize = True
        Me.lblTxtFrontSlope.Location = New System.Drawing.Point(10, 23)
        Me.lblTxtFrontSlope.Name = "lblTxtFrontSlope"
        Me.lblTxtFrontSlope.TabIndex = 1
        Me.lblTxtFrontSlope.Text = "Slope from front"
        'txtFrontSlope
        Me.txtFrontSlope.Location = New System.Drawing.Point(170, 20)
        Me.txtFrontSlope.Name = "txtFrontSlope"
        Me.txtFrontSlope.Size = New System.Drawing.Size(170, 21)
        Me.txtFrontSlope.TabIndex = 2
        'lblTxtFrontDeltaz
        Me.lblTxtFrontDeltaz.AutoSize = True
        Me.lblTxtFrontDeltaz.Location = New System.Drawing.Point(10, 50)
        Me.lblTxtFrontDeltaz.Name = "lblTxtFrontDeltaz"
        Me.lblTxtFrontDeltaz.TabIndex = 3
        Me.lblTxtFrontDeltaz.Text = "Height difference"
        'txtFrontDeltaz
        Me.txtFrontDeltaz.Location = New System.Drawing.Point(170, 47)
        Me.txtFrontDeltaz.Name = "txtFrontDeltaz"
        Me.txtFrontDeltaz.Size = New System.Drawing.Size(170, 21)
        Me.txtFrontDeltaz.TabIndex = 4
        'chkOmit
        Me.chkOmit.AutoSize = True
        Me.chkOmit.Location = New System.Drawing.Point(10, 74)
        Me.chkOmit.Name = "chkOmit"
        Me.chkOmit.TabIndex = 5
        Me.chkOmit.Text = "Omit"
        Me.chkOmit.UseVisualStyleBackColor = True
        'frmPolyLotFromFront
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 130)
        Me.Controls.Add(Me.frameFront)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPolyLotFromFront"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "From Front"
        Me.frameFront.ResumeLayout(False)
        Me.frameFront.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents frameFront As System.Windows.Forms.GroupBox
    Friend WithEvents lblTxtFrontSlope As System.Windows.Forms.Label
    Friend WithEvents txtFrontSlope As System.Windows.Forms.TextBox
    Friend WithEvents lblTxtFrontDeltaz As System.Windows.Forms.Label
    Friend WithEvents txtFrontDeltaz As System.Windows.Forms.TextBox
    Friend WithEvents chkOmit As System.Windows.Forms.CheckBox
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRotateLabels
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
        Me.lblCboStyle = New System.Windows.Forms.Label()
        Me.cboStyle = New System.Windows.Forms.ComboBox()
        Me.cmdCreate = New System.Windows.Forms.Button()
        Me.lblTxtCoords = New System.Windows.Forms.Label()
        Me.txtCoords = New System.Windows.Forms.TextBox()
        Me.cmdPick = New System.Windows.Forms.Button()
        Me.lblTxtradius = New System.Windows.Forms.Label()
        Me.txtradius = New System.Windows.Forms.TextBox()
        Me.cmdDraw = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblCboStyle
        Me.lblCboStyle.AutoSize = True
        Me.lblCboStyle.Location = New System.Drawing.Point(12, 15)
        Me.lblCboStyle.Name = "lblCboStyle"
        Me.lblCboStyle.TabIndex = 0
        Me.lblCboStyle.Text = "Label style"
        'cboStyle
        Me.cboStyle.Location = New System.Drawing.Point(172, 12)
        Me.cboStyle.Name = "cboStyle"
        Me.cboStyle.Size = New System.Drawing.Size(190, 21)
        Me.cboStyle.TabIndex = 1
        Me.cboStyle.FormattingEnabled = True
        'cmdCreate
        Me.cmdCreate.Location = New System.Drawing.Point(12, 39)
        Me.cmdCreate.Name = "cmdCreate"
        Me.cmdCreate.Size = New System.Drawing.Size(110, 23)
        Me.cmdCreate.TabIndex = 2
        Me.cmdCreate.Text = "Edit label styles"
        Me.cmdCreate.UseVisualStyleBackColor = True
        'lblTxtCoords
        Me.lblTxtCoords.AutoSize = True
        Me.lblTxtCoords.Location = New System.Drawing.Point(12, 71)
        Me.lblTxtCoords.Name = "lblTxtCoords"
        Me.lblTxtCoords.TabIndex = 3
        Me.lblTxtCoords.Text = "Centre (x,y)"
        'txtCoords
        Me.txtCoords.Location = New System.Drawing.Point(172, 68)
        Me.txtCoords.Name = "txtCoords"
        Me.txtCoords.Size = New System.Drawing.Size(190, 21)
        Me.txtCoords.TabIndex = 4
        'cmdPick
        Me.cmdPick.Location = New System.Drawing.Point(12, 95)
        Me.cmdPick.Name = "cmdPick"
        Me.cmdPick.Size = New System.Drawing.Size(110, 23)
        Me.cmdPick.TabIndex = 5
        Me.cmdPick.Text = "Pick centre"
        Me.cmdPick.UseVisualStyleBackColor = True
        'lblTxtradius
        Me.lblTxtradius.AutoSize = True
        Me.lblTxtradius.Location = New System.Drawing.Point(12, 127)
        Me.lblTxtradius.Name = "lblTxtradius"
        Me.lblTxtradius.TabIndex = 6
        Me.lblTxtradius.Text = "Radius"
        'txtradius
        Me.txtradius.Location = New System.Drawing.Point(172, 124)
        Me.txtradius.Name = "txtradius"
        Me.txtradius.Size = New System.Drawing.Size(190, 21)
        Me.txtradius.TabIndex = 7
        'cmdDraw
        Me.cmdDraw.Location = New System.Drawing.Point(12, 151)
        Me.cmdDraw.Name = "cmdDraw"
        Me.cmdDraw.Size = New System.Drawing.Size(110, 23)
        Me.cmdDraw.TabIndex = 8
        Me.cmdDraw.Text = "Draw"
        Me.cmdDraw.UseVisualStyleBackColor = True
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(287, 186)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 9
        Me.cmdCancel.Text = "Close"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'frmRotateLabels
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(374, 221)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdDraw)
        Me.Controls.Add(Me.txtradius)
        Me.Controls.Add(Me.lblTxtradius)
        Me.Controls.Add(Me.cmdPick)
        Me.Controls.Add(Me.txtCoords)
        Me.Controls.Add(Me.lblTxtCoords)
        Me.Controls.Add(Me.cmdCreate)
        Me.Controls.Add(Me.cboStyle)
        Me.Controls.Add(Me.lblCboStyle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRotateLabels"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Rotated Labels"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblCboStyle As System.Windows.Forms.Label
    Friend WithEvents cboStyle As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCreate As System.Windows.Forms.Button
    Friend WithEvents lblTxtCoords As System.Windows.Forms.Label
    Friend WithEvents txtCoords As System.Windows.Forms.TextBox
    Friend WithEvents cmdPick As System.Windows.Forms.Button
    Friend WithEvents lblTxtradius As System.Windows.Forms.Label
    Friend WithEvents txtradius As System.Windows.Forms.TextBox
    Friend WithEvents cmdDraw As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class

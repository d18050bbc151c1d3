<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPolyViewportScaleAndLayout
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
        Me.lblCboLayoutName = New System.Windows.Forms.Label()
        Me.cboLayoutName = New System.Windows.Forms.ComboBox()
        Me.lblCboScaleOption = New System.Windows.Forms.Label()
        Me.cboScaleOption = New System.Windows.Forms.ComboBox()
        Me.lblCboScale = New System.Windows.Forms.Label()
        Me.cboScale = New System.Windows.Forms.ComboBox()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdAdd = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblCboLayoutName
        Me.lblCboLayoutName.AutoSize = True
        Me.lblCboLayoutName.Location = New System.Drawing.Point(12, 15)
        Me.lblCboLayoutName.Name = "lblCboLayoutName"
        Me.lblCboLayoutName.TabIndex = 0
        Me.lblCboLayoutName.Text = "Layout"
        'cboLayoutName
        Me.cboLayoutName.Location = New System.Drawing.Point(172, 12)
        Me.cboLayoutName.Name = "cboLayoutName"
        Me.cboLayoutName.Size = New System.Drawing.Size(190, 21)
        Me.cboLayoutName.TabIndex = 1
        Me.cboLayoutName.FormattingEnabled = True
        'lblCboScaleOption
        Me.lblCboScaleOption.AutoSize = True
        Me.lblCboScaleOption.Location = New System.Drawing.Point(12, 42)
        Me.lblCboScaleOption.Name = "lblCboScaleOption"
        Me.lblCboScaleOption.TabIndex = 2
        Me.lblCboScaleOption.Text = "Scale option"
        'cboScaleOption
        Me.cboScaleOption.Location = New System.Drawing.Point(172, 39)
        Me.cboScaleOption.Name = "cboScaleOption"
        Me.cboScaleOption.Size = New System.Drawing.Size(190, 21)
        Me.cboScaleOption.TabIndex = 3
        Me.cboScaleOption.FormattingEnabled = True
        Me.cboScaleOption.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        'lblCboScale
        Me.lblCboScale.AutoSize = True
        Me.lblCboScale.Location = New System.Drawing.Point(12, 69)
        Me.lblCboScale.Name = "lblCboScale"
        Me.lblCboScale.TabIndex = 4
        Me.lblCboScale.Text = "Scale"
        'cboScale
        Me.cboScale.Location = New System.Drawing.Point(172, 66)
        Me.cboScale.Name = "cboScale"
        Me.cboScale.Size = New System.Drawing.Size(190, 21)
        Me.cboScale.TabIndex = 5
        Me.cboScale.FormattingEnabled = True
        'cmdCancel
        Me.cmdCancel.Location = New System.Drawing.Point(287, 99)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(75, 23)
        Me.cmdCancel.TabIndex = 6
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        'cmdAdd
        Me.cmdAdd.Location = New System.Drawing.Point(204, 99)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(75, 23)
        Me.cmdAdd.TabIndex = 7
        Me.cmdAdd.Text = "Add"
        Me.cmdAdd.UseVisualStyleBackColor = True
        'frmPolyViewportScaleAndLayout
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.cmdCancel
        Me.ClientSize = New System.Drawing.Size(374, 134)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cboScale)
        Me.Controls.Add(Me.lblCboScale)
        Me.Controls.Add(Me.cboScaleOption)
        Me.Controls.Add(Me.lblCboScaleOption)
        Me.Controls.Add(Me.cboLayoutName)
        Me.Controls.Add(Me.lblCboLayoutName)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPolyViewportScaleAndLayout"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Viewport Scale and Layout"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblCboLayoutName As System.Windows.Forms.Label
    Friend WithEvents cboLayoutName As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboScaleOption As System.Windows.Forms.Label
    Friend WithEvents cboScaleOption As System.Windows.Forms.ComboBox
    Friend WithEvents lblCboScale As System.Windows.Forms.Label
    Friend WithEvents cboScale As System.Windows.Forms.ComboBox
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
End Class

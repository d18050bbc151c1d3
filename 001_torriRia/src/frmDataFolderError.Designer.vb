<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDataFolderError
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
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblMissingFolderName = New System.Windows.Forms.Label()
        Me.optKeepLocation = New System.Windows.Forms.RadioButton()
        Me.optResetToDefault = New System.Windows.Forms.RadioButton()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        'lblMessage
        Me.lblMessage.AutoSize = True
        Me.lblMessage.Location = New System.Drawing.Point(12, 12)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.TabIndex = 0
        Me.lblMessage.Text = "The data folder could not be found:"
        'lblMissingFolderName
        Me.lblMissingFolderName.AutoSize = True
        Me.lblMissingFolderName.Location = New System.Drawing.Point(12, 38)
        Me.lblMissingFolderName.Name = "lblMissingFolderName"
        Me.lblMissingFolderName.TabIndex = 1
        Me.lblMissingFolderName.Text = "Folder"
        'optKeepLocation
        Me.optKeepLocation.AutoSize = True
        Me.optKeepLocation.Location = New System.Drawing.Point(12, 64)
        Me.optKeepLocation.Name = "optKeepLocation"
        Me.optKeepLocation.TabIndex = 2
        Me.optKeepLocation.Text = "Keep this location for now"
        Me.optKeepLocation.UseVisualStyleBackColor = True
        'optResetToDefault
        Me.optResetToDefault.AutoSize = True
        Me.optResetToDefault.Location = New System.Drawing.Point(12, 90)
        Me.optResetToDefault.Name = "optResetToDefault"
        Me.optResetToDefault.TabIndex = 3
        Me.optResetToDefault.Text = "Reset to the default data folder"
        Me.optResetToDefault.UseVisualStyleBackColor = True
        'cmdOK
        Me.cmdOK.Location = New System.Drawing.Point(357, 122)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(75, 23)
        Me.cmdOK.TabIndex = 4
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        'frmDataFolderError
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(444, 157)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.optResetToDefault)
        Me.Controls.Add(Me.optKeepLocation)
        Me.Controls.Add(Me.lblMissingFolderName)
        Me.Controls.Add(Me.lblMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDataFolderError"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Data Folder Missing"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents lblMessage As System.Windows.Forms.Label
    Friend WithEvents lblMissingFolderName As System.Windows.Forms.Label
    Friend WithEvents optKeepLocation As System.Windows.Forms.RadioButton
    Friend WithEvents optResetToDefault As System.Windows.Forms.RadioButton
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class

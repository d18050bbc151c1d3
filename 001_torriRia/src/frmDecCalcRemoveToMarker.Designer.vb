<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDecCalcRemoveToMarker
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtSComment = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtIDeletePoints = New System.Windows.Forms.TextBox()
        Me.cboMarker = New System.Windows.Forms.ComboBox()
        Me.optDeletePoints = New System.Windows.Forms.RadioButton()
        Me.optDeleteToNamedMarker = New System.Windows.Forms.RadioButton()
        Me.optDeleteToLastMarker = New System.Windows.Forms.RadioButton()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtSComment)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtIDeletePoints)
        Me.GroupBox1.Controls.Add(Me.cboMarker)
        Me.GroupBox1.Controls.Add(Me.optDeletePoints)
        Me.GroupBox1.Controls.Add(Me.optDeleteToNamedMarker)
        Me.GroupBox1.Controls.Add(Me.optDeleteToLastMarker)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(412, 127)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'txtSComment
        '
        Me.txtSComment.Location = New System.Drawing.Point(153, 92)
        Me.txtSComment.Name = "txtSComment"
        Me.txtSComment.Size = New System.Drawing.Size(249, 20)
        Me.txtSComment.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(51, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Comment"
        '
        'txtIDeletePoints
        '
        Me.txtIDeletePoints.Location = New System.Drawing.Point(153, 66)
        Me.txtIDeletePoints.Name = "txtIDeletePoints"
        Me.txtIDeletePoints.Size = New System.Drawing.Size(87, 20)
        Me.txtIDeletePoints.TabIndex = 4
        '
        'cboMarker
        '
        Me.cboMarker.FormattingEnabled = True
        Me.cboMarker.Location = New System.Drawing.Point(153, 40)
        Me.cboMarker.Name = "cboMarker"
        Me.cboMarker.Size = New System.Drawing.Size(178, 21)
        Me.cboMarker.TabIndex = 2
        '
        'optDeletePoints
        '
        Me.optDeletePoints.AutoSize = True
        Me.optDeletePoints.Location = New System.Drawing.Point(6, 69)
        Me.optDeletePoints.Name = "optDeletePoints"
        Me.optDeletePoints.Size = New System.Drawing.Size(137, 17)
        Me.optDeletePoints.TabIndex = 3
        Me.optDeletePoints.Text = "Delete number of points"
        Me.optDeletePoints.UseVisualStyleBackColor = True
        '
        'optDeleteToNamedMarker
        '
        Me.optDeleteToNamedMarker.AutoSize = True
        Me.optDeleteToNamedMarker.Location = New System.Drawing.Point(6, 44)
        Me.optDeleteToNamedMarker.Name = "optDeleteToNamedMarker"
        Me.optDeleteToNamedMarker.Size = New System.Drawing.Size(141, 17)
        Me.optDeleteToNamedMarker.TabIndex = 1
        Me.optDeleteToNamedMarker.Text = "Delete to Named Marker"
        Me.optDeleteToNamedMarker.UseVisualStyleBackColor = True
        '
        'optDeleteToLastMarker
        '
        Me.optDeleteToLastMarker.AutoSize = True
        Me.optDeleteToLastMarker.Checked = True
        Me.optDeleteToLastMarker.Location = New System.Drawing.Point(6, 19)
        Me.optDeleteToLastMarker.Name = "optDeleteToLastMarker"
        Me.optDeleteToLastMarker.Size = New System.Drawing.Size(127, 17)
        Me.optDeleteToLastMarker.TabIndex = 0
        Me.optDeleteToLastMarker.TabStop = True
        Me.optDeleteToLastMarker.Text = "Delete to Last Marker"
        Me.optDeleteToLastMarker.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(149, 145)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(67, 29)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(219, 145)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(67, 29)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'frmDecCalcRemoveToMarker
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(434, 184)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmDecCalcRemoveToMarker"
        Me.Text = "Delete Points"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSComment As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtIDeletePoints As System.Windows.Forms.TextBox
    Friend WithEvents cboMarker As System.Windows.Forms.ComboBox
    Friend WithEvents optDeletePoints As System.Windows.Forms.RadioButton
    Friend WithEvents optDeleteToNamedMarker As System.Windows.Forms.RadioButton
    Friend WithEvents optDeleteToLastMarker As System.Windows.Forms.RadioButton
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmxsectPlotWhentoUpdate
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
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.cmdSetRoadsToThis = New System.Windows.Forms.Button()
        Me.cmdUpdateAllSections = New System.Windows.Forms.Button()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.chkupdatefiles = New System.Windows.Forms.CheckBox()
        Me.chkUpdateLayout = New System.Windows.Forms.CheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkFromThisForm = New System.Windows.Forms.CheckBox()
        Me.chkPlotformclosing = New System.Windows.Forms.CheckBox()
        Me.chkVerticalUpdate = New System.Windows.Forms.CheckBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdcancel = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox4)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(337, 279)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.cmdSetRoadsToThis)
        Me.GroupBox4.Controls.Add(Me.cmdUpdateAllSections)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 181)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(311, 89)
        Me.GroupBox4.TabIndex = 2
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Overrides"
        '
        'cmdSetRoadsToThis
        '
        Me.cmdSetRoadsToThis.Location = New System.Drawing.Point(18, 51)
        Me.cmdSetRoadsToThis.Name = "cmdSetRoadsToThis"
        Me.cmdSetRoadsToThis.Size = New System.Drawing.Size(273, 26)
        Me.cmdSetRoadsToThis.TabIndex = 1
        Me.cmdSetRoadsToThis.Text = "Set all roads to these defaults"
        Me.cmdSetRoadsToThis.UseVisualStyleBackColor = True
        '
        'cmdUpdateAllSections
        '
        Me.cmdUpdateAllSections.Location = New System.Drawing.Point(18, 21)
        Me.cmdUpdateAllSections.Name = "cmdUpdateAllSections"
        Me.cmdUpdateAllSections.Size = New System.Drawing.Size(273, 26)
        Me.cmdUpdateAllSections.TabIndex = 0
        Me.cmdUpdateAllSections.Text = "Update all section plots now"
        Me.cmdUpdateAllSections.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.chkupdatefiles)
        Me.GroupBox3.Controls.Add(Me.chkUpdateLayout)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 105)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(311, 76)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "What to update"
        '
        'chkupdatefiles
        '
        Me.chkupdatefiles.AutoSize = True
        Me.chkupdatefiles.Location = New System.Drawing.Point(18, 42)
        Me.chkupdatefiles.Name = "chkupdatefiles"
        Me.chkupdatefiles.Size = New System.Drawing.Size(47, 17)
        Me.chkupdatefiles.TabIndex = 1
        Me.chkupdatefiles.Text = "Files"
        Me.chkupdatefiles.UseVisualStyleBackColor = True
        '
        'chkUpdateLayout
        '
        Me.chkUpdateLayout.AutoSize = True
        Me.chkUpdateLayout.Location = New System.Drawing.Point(18, 19)
        Me.chkUpdateLayout.Name = "chkUpdateLayout"
        Me.chkUpdateLayout.Size = New System.Drawing.Size(58, 17)
        Me.chkUpdateLayout.TabIndex = 0
        Me.chkUpdateLayout.Text = "Layout"
        Me.chkUpdateLayout.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkFromThisForm)
        Me.GroupBox2.Controls.Add(Me.chkPlotformclosing)
        Me.GroupBox2.Controls.Add(Me.chkVerticalUpdate)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(311, 93)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "When to update"
        '
        'chkFromThisForm
        '
        Me.chkFromThisForm.AutoSize = True
        Me.chkFromThisForm.Location = New System.Drawing.Point(18, 68)
        Me.chkFromThisForm.Name = "chkFromThisForm"
        Me.chkFromThisForm.Size = New System.Drawing.Size(91, 17)
        Me.chkFromThisForm.TabIndex = 4
        Me.chkFromThisForm.Text = "From this form"
        Me.chkFromThisForm.UseVisualStyleBackColor = True
        '
        'chkPlotformclosing
        '
        Me.chkPlotformclosing.AutoSize = True
        Me.chkPlotformclosing.Location = New System.Drawing.Point(18, 45)
        Me.chkPlotformclosing.Name = "chkPlotformclosing"
        Me.chkPlotformclosing.Size = New System.Drawing.Size(107, 17)
        Me.chkPlotformclosing.TabIndex = 3
        Me.chkPlotformclosing.Text = "Plot Form Closing"
        Me.chkPlotformclosing.UseVisualStyleBackColor = True
        '
        'chkVerticalUpdate
        '
        Me.chkVerticalUpdate.AutoSize = True
        Me.chkVerticalUpdate.Location = New System.Drawing.Point(18, 22)
        Me.chkVerticalUpdate.Name = "chkVerticalUpdate"
        Me.chkVerticalUpdate.Size = New System.Drawing.Size(138, 17)
        Me.chkVerticalUpdate.TabIndex = 2
        Me.chkVerticalUpdate.Text = "Vertical Grading Closing"
        Me.chkVerticalUpdate.UseVisualStyleBackColor = True
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(109, 297)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(72, 26)
        Me.cmdOK.TabIndex = 1
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdcancel
        '
        Me.cmdcancel.Location = New System.Drawing.Point(181, 297)
        Me.cmdcancel.Name = "cmdcancel"
        Me.cmdcancel.Size = New System.Drawing.Size(72, 26)
        Me.cmdcancel.TabIndex = 2
        Me.cmdcancel.Text = "Cancel"
        Me.cmdcancel.UseVisualStyleBackColor = True
        '
        'frmxsectPlotWhentoUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(360, 334)
        Me.Controls.Add(Me.cmdcancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmxsectPlotWhentoUpdate"
        Me.Text = "Section Plot Updating"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents chkupdatefiles As System.Windows.Forms.CheckBox
    Friend WithEvents chkUpdateLayout As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdcancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents cmdSetRoadsToThis As System.Windows.Forms.Button
    Friend WithEvents cmdUpdateAllSections As System.Windows.Forms.Button
    Friend WithEvents chkPlotformclosing As System.Windows.Forms.CheckBox
    Friend WithEvents chkVerticalUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents chkFromThisForm As System.Windows.Forms.CheckBox
End Class

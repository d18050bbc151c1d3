<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXMLNames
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
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.cmdAllOff = New System.Windows.Forms.Button()
        Me.cmdAllOn = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.optRename = New System.Windows.Forms.RadioButton()
        Me.optOverwrite = New System.Windows.Forms.RadioButton()
        Me.optAskIfDuplicate = New System.Windows.Forms.RadioButton()
        Me.acFlexSUrfaces = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.GroupBox1.SuspendLayout()
        CType(Me.acFlexSUrfaces, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cmdOK
        '
        Me.cmdOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.cmdOK.Location = New System.Drawing.Point(82, 424)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(88, 26)
        Me.cmdOK.TabIndex = 9
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdCancel.Location = New System.Drawing.Point(197, 424)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(88, 26)
        Me.cmdCancel.TabIndex = 8
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'cmdAllOff
        '
        Me.cmdAllOff.Location = New System.Drawing.Point(197, 392)
        Me.cmdAllOff.Name = "cmdAllOff"
        Me.cmdAllOff.Size = New System.Drawing.Size(88, 26)
        Me.cmdAllOff.TabIndex = 7
        Me.cmdAllOff.Text = "All OFF"
        Me.cmdAllOff.UseVisualStyleBackColor = True
        '
        'cmdAllOn
        '
        Me.cmdAllOn.Location = New System.Drawing.Point(82, 392)
        Me.cmdAllOn.Name = "cmdAllOn"
        Me.cmdAllOn.Size = New System.Drawing.Size(88, 26)
        Me.cmdAllOn.TabIndex = 6
        Me.cmdAllOn.Text = "All ON"
        Me.cmdAllOn.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.optRename)
        Me.GroupBox1.Controls.Add(Me.optOverwrite)
        Me.GroupBox1.Controls.Add(Me.optAskIfDuplicate)
        Me.GroupBox1.Controls.Add(Me.acFlexSUrfaces)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(348, 374)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        '
        'optRename
        '
        Me.optRename.AutoSize = True
        Me.optRename.Location = New System.Drawing.Point(15, 336)
        Me.optRename.Name = "optRename"
        Me.optRename.Size = New System.Drawing.Size(111, 17)
        Me.optRename.TabIndex = 3
        Me.optRename.Text = "Rename duplicate"
        Me.optRename.UseVisualStyleBackColor = True
        '
        'optOverwrite
        '
        Me.optOverwrite.AutoSize = True
        Me.optOverwrite.Checked = True
        Me.optOverwrite.Location = New System.Drawing.Point(15, 319)
        Me.optOverwrite.Name = "optOverwrite"
        Me.optOverwrite.Size = New System.Drawing.Size(116, 17)
        Me.optOverwrite.TabIndex = 2
        Me.optOverwrite.TabStop = True
        Me.optOverwrite.Text = "Overwrite duplicate"
        Me.optOverwrite.UseVisualStyleBackColor = True
        '
        'optAskIfDuplicate
        '
        Me.optAskIfDuplicate.AutoSize = True
        Me.optAskIfDuplicate.Location = New System.Drawing.Point(15, 302)
        Me.optAskIfDuplicate.Name = "optAskIfDuplicate"
        Me.optAskIfDuplicate.Size = New System.Drawing.Size(141, 17)
        Me.optAskIfDuplicate.TabIndex = 1
        Me.optAskIfDuplicate.Text = "Prompt if duplicate name"
        Me.optAskIfDuplicate.UseVisualStyleBackColor = True
        '
        'acFlexSUrfaces
        '
        Me.acFlexSUrfaces.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.acFlexSUrfaces.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.acFlexSUrfaces.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.acFlexSUrfaces.Location = New System.Drawing.Point(15, 19)
        Me.acFlexSUrfaces.Name = "acFlexSUrfaces"
        Me.acFlexSUrfaces.RowHeadersVisible = False
        Me.acFlexSUrfaces.Size = New System.Drawing.Size(319, 277)
        Me.acFlexSUrfaces.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.HeaderText = "Surface"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.Column2.HeaderText = "Add"
        Me.Column2.Name = "Column2"
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column2.Width = 40
        '
        'frmXMLNames
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(368, 459)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdAllOff)
        Me.Controls.Add(Me.cmdAllOn)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmXMLNames"
        Me.Text = "Select XML Surfaces to Read"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.acFlexSUrfaces, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents cmdAllOff As System.Windows.Forms.Button
    Friend WithEvents cmdAllOn As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents optRename As System.Windows.Forms.RadioButton
    Friend WithEvents optOverwrite As System.Windows.Forms.RadioButton
    Friend WithEvents optAskIfDuplicate As System.Windows.Forms.RadioButton
    Friend WithEvents acFlexSUrfaces As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class

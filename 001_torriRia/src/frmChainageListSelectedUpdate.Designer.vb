<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmChainageListSelectedUpdate
    Inherits System.Windows.Forms.Form
    
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DataGridView1 = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optRoadAlignment = New System.Windows.Forms.RadioButton()
        Me.optRoadFollowedByAlign = New System.Windows.Forms.RadioButton()
        Me.optAlignbmentsOnly = New System.Windows.Forms.RadioButton()
        Me.optRoadsOnly = New System.Windows.Forms.RadioButton()
        Me.GroupBox1.SuspendLayout()
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.DataGridView1)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 92)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(530, 216)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'DataGridView1
        '
        Me.DataGridView1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DataGridView1.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.DataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DataGridView1.Location = New System.Drawing.Point(3, 16)
        Me.DataGridView1.Name = "DataGridView1"
        Me.DataGridView1.RowHeadersVisible = False
        Me.DataGridView1.Size = New System.Drawing.Size(524, 197)
        Me.DataGridView1.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.HeaderText = "Name"
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.HeaderText = "Update"
        Me.Column2.Name = "Column2"
        Me.Column2.Width = 55
        '
        'cmdUpdate
        '
        Me.cmdUpdate.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdUpdate.Location = New System.Drawing.Point(191, 314)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(105, 43)
        Me.cmdUpdate.TabIndex = 1
        Me.cmdUpdate.Text = "Update"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdCancel.Location = New System.Drawing.Point(302, 314)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(105, 43)
        Me.cmdCancel.TabIndex = 2
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optRoadAlignment)
        Me.GroupBox2.Controls.Add(Me.optRoadFollowedByAlign)
        Me.GroupBox2.Controls.Add(Me.optAlignbmentsOnly)
        Me.GroupBox2.Controls.Add(Me.optRoadsOnly)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(530, 86)
        Me.GroupBox2.TabIndex = 3
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Display"
        '
        'optRoadAlignment
        '
        Me.optRoadAlignment.AutoSize = True
        Me.optRoadAlignment.Location = New System.Drawing.Point(340, 51)
        Me.optRoadAlignment.Name = "optRoadAlignment"
        Me.optRoadAlignment.Size = New System.Drawing.Size(164, 17)
        Me.optRoadAlignment.TabIndex = 3
        Me.optRoadAlignment.Text = "Road Name/Alignment Name"
        Me.optRoadAlignment.UseVisualStyleBackColor = True
        '
        'optRoadFollowedByAlign
        '
        Me.optRoadFollowedByAlign.AutoSize = True
        Me.optRoadFollowedByAlign.Location = New System.Drawing.Point(31, 51)
        Me.optRoadFollowedByAlign.Name = "optRoadFollowedByAlign"
        Me.optRoadFollowedByAlign.Size = New System.Drawing.Size(134, 17)
        Me.optRoadFollowedByAlign.TabIndex = 2
        Me.optRoadFollowedByAlign.Text = "Roads then Alignments"
        Me.optRoadFollowedByAlign.UseVisualStyleBackColor = True
        '
        'optAlignbmentsOnly
        '
        Me.optAlignbmentsOnly.AutoSize = True
        Me.optAlignbmentsOnly.Location = New System.Drawing.Point(340, 28)
        Me.optAlignbmentsOnly.Name = "optAlignbmentsOnly"
        Me.optAlignbmentsOnly.Size = New System.Drawing.Size(100, 17)
        Me.optAlignbmentsOnly.TabIndex = 1
        Me.optAlignbmentsOnly.Text = "Alignments Only"
        Me.optAlignbmentsOnly.UseVisualStyleBackColor = True
        '
        'optRoadsOnly
        '
        Me.optRoadsOnly.AutoSize = True
        Me.optRoadsOnly.Checked = True
        Me.optRoadsOnly.Location = New System.Drawing.Point(31, 28)
        Me.optRoadsOnly.Name = "optRoadsOnly"
        Me.optRoadsOnly.Size = New System.Drawing.Size(80, 17)
        Me.optRoadsOnly.TabIndex = 0
        Me.optRoadsOnly.TabStop = True
        Me.optRoadsOnly.Text = "Roads Only"
        Me.optRoadsOnly.UseVisualStyleBackColor = True
        '
        'frmChainageListSelectedUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(543, 362)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdUpdate)
        Me.Controls.Add(Me.GroupBox1)
        Me.MinimumSize = New System.Drawing.Size(559, 401)
        Me.Name = "frmChainageListSelectedUpdate"
        Me.Text = "Select Items to Update"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.DataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents DataGridView1 As System.Windows.Forms.DataGridView
    Friend WithEvents cmdUpdate As System.Windows.Forms.Button
    Friend WithEvents cmdCancel As System.Windows.Forms.Button
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optRoadAlignment As System.Windows.Forms.RadioButton
    Friend WithEvents optRoadFollowedByAlign As System.Windows.Forms.RadioButton
    Friend WithEvents optAlignbmentsOnly As System.Windows.Forms.RadioButton
    Friend WithEvents optRoadsOnly As System.Windows.Forms.RadioButton
End Class

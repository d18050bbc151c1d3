<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmXsectPlotOffsets14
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
        Me.chkOffsetsActive = New System.Windows.Forms.CheckBox()
        Me.flexOffsets = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.chkCodesactive = New System.Windows.Forms.CheckBox()
        Me.flexCodes = New System.Windows.Forms.DataGridView()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.txtDStartChainage = New System.Windows.Forms.TextBox()
        Me.txtDEndChainage = New System.Windows.Forms.TextBox()
        Me.chkIgnoreOffsets = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdCancel = New System.Windows.Forms.Button()
        Me.txtIDrawingID = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        CType(Me.flexOffsets, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.flexCodes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkOffsetsActive)
        Me.GroupBox1.Controls.Add(Me.flexOffsets)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 62)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(222, 284)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "By Value"
        '
        'chkOffsetsActive
        '
        Me.chkOffsetsActive.AutoSize = True
        Me.chkOffsetsActive.Location = New System.Drawing.Point(15, 253)
        Me.chkOffsetsActive.Name = "chkOffsetsActive"
        Me.chkOffsetsActive.Size = New System.Drawing.Size(56, 17)
        Me.chkOffsetsActive.TabIndex = 2
        Me.chkOffsetsActive.Text = "Active"
        Me.chkOffsetsActive.UseVisualStyleBackColor = True
        '
        'flexOffsets
        '
        Me.flexOffsets.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexOffsets.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
        Me.flexOffsets.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexOffsets.Location = New System.Drawing.Point(15, 19)
        Me.flexOffsets.Name = "flexOffsets"
        Me.flexOffsets.RowHeadersVisible = False
        Me.flexOffsets.Size = New System.Drawing.Size(189, 220)
        Me.flexOffsets.TabIndex = 0
        '
        'Column1
        '
        Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column1.HeaderText = "Offsets"
        Me.Column1.Name = "Column1"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.chkCodesactive)
        Me.GroupBox2.Controls.Add(Me.flexCodes)
        Me.GroupBox2.Location = New System.Drawing.Point(234, 62)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(222, 284)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "By Code"
        '
        'chkCodesactive
        '
        Me.chkCodesactive.AutoSize = True
        Me.chkCodesactive.Location = New System.Drawing.Point(15, 253)
        Me.chkCodesactive.Name = "chkCodesactive"
        Me.chkCodesactive.Size = New System.Drawing.Size(56, 17)
        Me.chkCodesactive.TabIndex = 1
        Me.chkCodesactive.Text = "Active"
        Me.chkCodesactive.UseVisualStyleBackColor = True
        '
        'flexCodes
        '
        Me.flexCodes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.flexCodes.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataGridViewTextBoxColumn1})
        Me.flexCodes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flexCodes.Location = New System.Drawing.Point(15, 19)
        Me.flexCodes.Name = "flexCodes"
        Me.flexCodes.RowHeadersVisible = False
        Me.flexCodes.Size = New System.Drawing.Size(189, 220)
        Me.flexCodes.TabIndex = 0
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.DataGridViewTextBoxColumn1.HeaderText = "Codes"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.txtDStartChainage)
        Me.GroupBox3.Controls.Add(Me.txtDEndChainage)
        Me.GroupBox3.Controls.Add(Me.chkIgnoreOffsets)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.GroupBox2)
        Me.GroupBox3.Controls.Add(Me.GroupBox1)
        Me.GroupBox3.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(464, 353)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        '
        'txtDStartChainage
        '
        Me.txtDStartChainage.Location = New System.Drawing.Point(98, 13)
        Me.txtDStartChainage.Name = "txtDStartChainage"
        Me.txtDStartChainage.Size = New System.Drawing.Size(101, 20)
        Me.txtDStartChainage.TabIndex = 6
        '
        'txtDEndChainage
        '
        Me.txtDEndChainage.Location = New System.Drawing.Point(348, 13)
        Me.txtDEndChainage.Name = "txtDEndChainage"
        Me.txtDEndChainage.Size = New System.Drawing.Size(101, 20)
        Me.txtDEndChainage.TabIndex = 5
        '
        'chkIgnoreOffsets
        '
        Me.chkIgnoreOffsets.AutoSize = True
        Me.chkIgnoreOffsets.Location = New System.Drawing.Point(6, 39)
        Me.chkIgnoreOffsets.Name = "chkIgnoreOffsets"
        Me.chkIgnoreOffsets.Size = New System.Drawing.Size(253, 17)
        Me.chkIgnoreOffsets.TabIndex = 4
        Me.chkIgnoreOffsets.Text = "Ignore all other offsets and just use these offsets"
        Me.chkIgnoreOffsets.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(262, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "End Chainage"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Start Chainage"
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(316, 371)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(76, 25)
        Me.cmdOK.TabIndex = 3
        Me.cmdOK.Text = "OK"
        Me.cmdOK.UseVisualStyleBackColor = True
        '
        'cmdCancel
        '
        Me.cmdCancel.Location = New System.Drawing.Point(400, 371)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.Size = New System.Drawing.Size(76, 25)
        Me.cmdCancel.TabIndex = 4
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.UseVisualStyleBackColor = True
        '
        'txtIDrawingID
        '
        Me.txtIDrawingID.Location = New System.Drawing.Point(614, 134)
        Me.txtIDrawingID.Name = "txtIDrawingID"
        Me.txtIDrawingID.Size = New System.Drawing.Size(101, 20)
        Me.txtIDrawingID.TabIndex = 7
        Me.txtIDrawingID.Visible = False
        '
        'frmXsectPlotOffsets14
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(486, 407)
        Me.Controls.Add(Me.txtIDrawingID)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.GroupBox3)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmXsectPlotOffsets14"
        Me.Text = "Specified Offsets"
        Me.TopMost = True
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.flexOffsets, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.flexCodes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents flexOffsets As DataGridView
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents flexCodes As DataGridView
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents txtDStartChainage As TextBox
    Friend WithEvents txtDEndChainage As TextBox
    Friend WithEvents chkIgnoreOffsets As CheckBox
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents cmdOK As Button
    Friend WithEvents cmdCancel As Button
    Friend WithEvents txtIDrawingID As TextBox
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewComboBoxColumn
    Friend WithEvents chkOffsetsActive As CheckBox
    Friend WithEvents chkCodesactive As CheckBox
End Class

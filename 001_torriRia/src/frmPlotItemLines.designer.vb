<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPlotItemLines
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPlotItemLines))
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.flexLines = New System.Windows.Forms.DataGridView()
    Me.Column5 = New System.Windows.Forms.DataGridViewComboBoxColumn()
    Me.X1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.Column6 = New System.Windows.Forms.DataGridViewComboBoxColumn()
    Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.cmdOK = New System.Windows.Forms.Button()
    Me.cmdCancel = New System.Windows.Forms.Button()
    Me.chkUseForExtents = New System.Windows.Forms.CheckBox()
    Me.cmdDelete = New System.Windows.Forms.Button()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.cboStartArrow = New System.Windows.Forms.ComboBox()
    Me.cboEndArrow = New System.Windows.Forms.ComboBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.GroupBox3 = New System.Windows.Forms.GroupBox()
    Me.chkInsertMarker = New System.Windows.Forms.CheckBox()
    Me.chkCannotMove = New System.Windows.Forms.CheckBox()
    Me.cboLineLayer = New System.Windows.Forms.ComboBox()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.cmdUpdate = New System.Windows.Forms.Button()
    Me.GroupBox1.SuspendLayout()
    CType(Me.flexLines, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.GroupBox2.SuspendLayout()
    Me.GroupBox3.SuspendLayout()
    Me.SuspendLayout()
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.flexLines)
    Me.GroupBox1.Location = New System.Drawing.Point(12, 118)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(377, 165)
    Me.GroupBox1.TabIndex = 0
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "Line Geometry"
    '
    'flexLines
    '
    Me.flexLines.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.flexLines.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column5, Me.X1, Me.Column6, Me.Column1})
    Me.flexLines.Dock = System.Windows.Forms.DockStyle.Fill
    Me.flexLines.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
    Me.flexLines.Location = New System.Drawing.Point(3, 16)
    Me.flexLines.Name = "flexLines"
    Me.flexLines.RowHeadersVisible = False
    Me.flexLines.Size = New System.Drawing.Size(371, 146)
    Me.flexLines.TabIndex = 0
    '
    'Column5
    '
    Me.Column5.HeaderText = "X is"
    Me.Column5.Name = "Column5"
    '
    'X1
    '
    Me.X1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
    Me.X1.HeaderText = "X"
    Me.X1.Name = "X1"
    '
    'Column6
    '
    Me.Column6.HeaderText = "Y is"
    Me.Column6.Name = "Column6"
    '
    'Column1
    '
    Me.Column1.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
    Me.Column1.HeaderText = "Y"
    Me.Column1.Name = "Column1"
    '
    'cmdOK
    '
    Me.cmdOK.Location = New System.Drawing.Point(209, 381)
    Me.cmdOK.Name = "cmdOK"
    Me.cmdOK.Size = New System.Drawing.Size(87, 30)
    Me.cmdOK.TabIndex = 1
    Me.cmdOK.Text = "OK"
    Me.cmdOK.UseVisualStyleBackColor = True
    '
    'cmdCancel
    '
    Me.cmdCancel.Location = New System.Drawing.Point(302, 381)
    Me.cmdCancel.Name = "cmdCancel"
    Me.cmdCancel.Size = New System.Drawing.Size(87, 30)
    Me.cmdCancel.TabIndex = 2
    Me.cmdCancel.Text = "Cancel"
    Me.cmdCancel.UseVisualStyleBackColor = True
    '
    'chkUseForExtents
    '
    Me.chkUseForExtents.AutoSize = True
    Me.chkUseForExtents.Location = New System.Drawing.Point(6, 42)
    Me.chkUseForExtents.Name = "chkUseForExtents"
    Me.chkUseForExtents.Size = New System.Drawing.Size(142, 17)
    Me.chkUseForExtents.TabIndex = 3
    Me.chkUseForExtents.Text = "Include in Overall Border"
    Me.chkUseForExtents.UseVisualStyleBackColor = True
    '
    'cmdDelete
    '
    Me.cmdDelete.Image = CType(resources.GetObject("cmdDelete.Image"), System.Drawing.Image)
    Me.cmdDelete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.cmdDelete.Location = New System.Drawing.Point(299, 286)
    Me.cmdDelete.Name = "cmdDelete"
    Me.cmdDelete.Size = New System.Drawing.Size(90, 24)
    Me.cmdDelete.TabIndex = 4
    Me.cmdDelete.Text = "Delete Row"
    Me.cmdDelete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.cmdDelete.UseVisualStyleBackColor = True
    '
    'GroupBox2
    '
    Me.GroupBox2.Controls.Add(Me.Label2)
    Me.GroupBox2.Controls.Add(Me.cboStartArrow)
    Me.GroupBox2.Controls.Add(Me.cboEndArrow)
    Me.GroupBox2.Controls.Add(Me.Label3)
    Me.GroupBox2.Location = New System.Drawing.Point(12, 310)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(377, 59)
    Me.GroupBox2.TabIndex = 5
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "Include Block Arrows"
    '
    'Label2
    '
    Me.Label2.AutoSize = True
    Me.Label2.Location = New System.Drawing.Point(6, 27)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(29, 13)
    Me.Label2.TabIndex = 27
    Me.Label2.Text = "Start"
    '
    'cboStartArrow
    '
    Me.cboStartArrow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboStartArrow.FormattingEnabled = True
    Me.cboStartArrow.Location = New System.Drawing.Point(41, 24)
    Me.cboStartArrow.Name = "cboStartArrow"
    Me.cboStartArrow.Size = New System.Drawing.Size(132, 21)
    Me.cboStartArrow.TabIndex = 29
    '
    'cboEndArrow
    '
    Me.cboEndArrow.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboEndArrow.FormattingEnabled = True
    Me.cboEndArrow.Location = New System.Drawing.Point(239, 24)
    Me.cboEndArrow.Name = "cboEndArrow"
    Me.cboEndArrow.Size = New System.Drawing.Size(132, 21)
    Me.cboEndArrow.TabIndex = 30
    '
    'Label3
    '
    Me.Label3.AutoSize = True
    Me.Label3.Location = New System.Drawing.Point(207, 27)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(26, 13)
    Me.Label3.TabIndex = 28
    Me.Label3.Text = "End"
    '
    'GroupBox3
    '
    Me.GroupBox3.Controls.Add(Me.chkInsertMarker)
    Me.GroupBox3.Controls.Add(Me.chkCannotMove)
    Me.GroupBox3.Controls.Add(Me.chkUseForExtents)
    Me.GroupBox3.Location = New System.Drawing.Point(12, 39)
    Me.GroupBox3.Name = "GroupBox3"
    Me.GroupBox3.Size = New System.Drawing.Size(377, 73)
    Me.GroupBox3.TabIndex = 6
    Me.GroupBox3.TabStop = False
    Me.GroupBox3.Text = "Behaviour"
    '
    'chkInsertMarker
    '
    Me.chkInsertMarker.AutoSize = True
    Me.chkInsertMarker.Location = New System.Drawing.Point(6, 19)
    Me.chkInsertMarker.Name = "chkInsertMarker"
    Me.chkInsertMarker.Size = New System.Drawing.Size(171, 17)
    Me.chkInsertMarker.TabIndex = 31
    Me.chkInsertMarker.Text = "Use for Label Position (Marker)"
    Me.chkInsertMarker.UseVisualStyleBackColor = True
    '
    'chkCannotMove
    '
    Me.chkCannotMove.AutoSize = True
    Me.chkCannotMove.Location = New System.Drawing.Point(218, 19)
    Me.chkCannotMove.Name = "chkCannotMove"
    Me.chkCannotMove.Size = New System.Drawing.Size(90, 17)
    Me.chkCannotMove.TabIndex = 32
    Me.chkCannotMove.Text = "Cannot Move"
    Me.chkCannotMove.UseVisualStyleBackColor = True
    '
    'cboLineLayer
    '
    Me.cboLineLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cboLineLayer.FormattingEnabled = True
    Me.cboLineLayer.Location = New System.Drawing.Point(69, 12)
    Me.cboLineLayer.Name = "cboLineLayer"
    Me.cboLineLayer.Size = New System.Drawing.Size(320, 21)
    Me.cboLineLayer.TabIndex = 26
    '
    'Label1
    '
    Me.Label1.AutoSize = True
    Me.Label1.Location = New System.Drawing.Point(9, 15)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(33, 13)
    Me.Label1.TabIndex = 25
    Me.Label1.Text = "Layer"
    '
    'cmdUpdate
    '
    Me.cmdUpdate.Location = New System.Drawing.Point(12, 381)
    Me.cmdUpdate.Name = "cmdUpdate"
    Me.cmdUpdate.Size = New System.Drawing.Size(87, 30)
    Me.cmdUpdate.TabIndex = 27
    Me.cmdUpdate.Text = "Update"
    Me.cmdUpdate.UseVisualStyleBackColor = True
    Me.cmdUpdate.Visible = False
    '
    'frmPlotItemLines
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
    Me.ClientSize = New System.Drawing.Size(403, 425)
    Me.Controls.Add(Me.cmdUpdate)
    Me.Controls.Add(Me.cmdDelete)
    Me.Controls.Add(Me.cboLineLayer)
    Me.Controls.Add(Me.GroupBox3)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.GroupBox2)
    Me.Controls.Add(Me.cmdCancel)
    Me.Controls.Add(Me.cmdOK)
    Me.Controls.Add(Me.GroupBox1)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
    Me.Name = "frmPlotItemLines"
    Me.Text = "Add Line"
    Me.TopMost = True
    Me.GroupBox1.ResumeLayout(False)
    CType(Me.flexLines, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.GroupBox3.ResumeLayout(False)
    Me.GroupBox3.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub

  Friend WithEvents GroupBox1 As GroupBox
  Friend WithEvents flexLines As DataGridView
  Friend WithEvents cmdOK As Button
  Friend WithEvents cmdCancel As Button
  Friend WithEvents chkUseForExtents As CheckBox
  Friend WithEvents cmdDelete As Button
  Friend WithEvents GroupBox2 As GroupBox
  Friend WithEvents GroupBox3 As GroupBox
  Friend WithEvents Column5 As DataGridViewComboBoxColumn
  Friend WithEvents X1 As DataGridViewTextBoxColumn
  Friend WithEvents Column6 As DataGridViewComboBoxColumn
  Friend WithEvents Column1 As DataGridViewTextBoxColumn
  Friend WithEvents cboLineLayer As ComboBox
  Friend WithEvents Label1 As Label
  Friend WithEvents cboEndArrow As ComboBox
  Friend WithEvents cboStartArrow As ComboBox
  Friend WithEvents Label3 As Label
  Friend WithEvents Label2 As Label
  Friend WithEvents chkInsertMarker As CheckBox
  Friend WithEvents chkCannotMove As CheckBox
  Friend WithEvents cmdUpdate As Button
End Class

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class form_listdata_cols
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents lab_heading As System.Windows.Forms.Label
    Public WithEvents CommandButton1 As System.Windows.Forms.Button
    Public WithEvents CommandButton2 As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(form_listdata_cols))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lab_heading = New System.Windows.Forms.Label()
        Me.CommandButton1 = New System.Windows.Forms.Button()
        Me.CommandButton2 = New System.Windows.Forms.Button()
        Me.Listbox1 = New System.Windows.Forms.ListView()
        Me.ptnumber = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Easting = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Northing = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Elevation = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Distance = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Description = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.SaveFileDialog_csv = New System.Windows.Forms.SaveFileDialog()
        Me.savetocsv = New System.Windows.Forms.Button()
        Me.pt_tolerance_NumericUpDown1 = New System.Windows.Forms.NumericUpDown()
        Me.pt_tolerance_Label1 = New System.Windows.Forms.Label()
        Me.pt_tolerance_button = New System.Windows.Forms.Button()
        Me.Button_deletehighlighted = New System.Windows.Forms.Button()
        Me.Button_place_error_circles = New System.Windows.Forms.Button()
        CType(Me.pt_tolerance_NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lab_heading
        '
        Me.lab_heading.BackColor = System.Drawing.SystemColors.Control
        Me.lab_heading.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_heading.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lab_heading.Location = New System.Drawing.Point(8, 0)
        Me.lab_heading.Name = "lab_heading"
        Me.lab_heading.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_heading.Size = New System.Drawing.Size(647, 31)
        Me.lab_heading.TabIndex = 1
        Me.lab_heading.Text = "Label1"
        '
        'CommandButton1
        '
        Me.CommandButton1.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton1.DialogResult = System.Windows.Forms.DialogResult.Abort
        Me.CommandButton1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton1.Location = New System.Drawing.Point(559, 352)
        Me.CommandButton1.Name = "CommandButton1"
        Me.CommandButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton1.Size = New System.Drawing.Size(96, 25)
        Me.CommandButton1.TabIndex = 2
        Me.CommandButton1.Text = "OK"
        Me.CommandButton1.UseVisualStyleBackColor = False
        '
        'CommandButton2
        '
        Me.CommandButton2.BackColor = System.Drawing.SystemColors.Control
        Me.CommandButton2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CommandButton2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CommandButton2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CommandButton2.Location = New System.Drawing.Point(432, 352)
        Me.CommandButton2.Name = "CommandButton2"
        Me.CommandButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CommandButton2.Size = New System.Drawing.Size(121, 25)
        Me.CommandButton2.TabIndex = 3
        Me.CommandButton2.Text = "Print"
        Me.CommandButton2.UseVisualStyleBackColor = False
        Me.CommandButton2.Visible = False
        '
        'Listbox1
        '
        Me.Listbox1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ptnumber, Me.Easting, Me.Northing, Me.Elevation, Me.Distance, Me.Description})
        Me.Listbox1.GridLines = True
        Me.Listbox1.HideSelection = False
        Me.Listbox1.Location = New System.Drawing.Point(11, 34)
        Me.Listbox1.Name = "Listbox1"
        Me.Listbox1.ShowGroups = False
        Me.Listbox1.Size = New System.Drawing.Size(644, 277)
        Me.Listbox1.TabIndex = 4
        Me.Listbox1.UseCompatibleStateImageBehavior = False
        Me.Listbox1.View = System.Windows.Forms.View.Details
        '
        'ptnumber
        '
        Me.ptnumber.Text = "Pt Num"
        '
        'Easting
        '
        Me.Easting.Text = "East"
        Me.Easting.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Easting.Width = 120
        '
        'Northing
        '
        Me.Northing.Text = "North"
        Me.Northing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Northing.Width = 120
        '
        'Elevation
        '
        Me.Elevation.Text = "Elev"
        Me.Elevation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Distance
        '
        Me.Distance.Text = "Diff"
        Me.Distance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Description
        '
        Me.Description.Text = "Description"
        Me.Description.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Description.Width = 200
        '
        'savetocsv
        '
        Me.savetocsv.BackColor = System.Drawing.SystemColors.Control
        Me.savetocsv.Cursor = System.Windows.Forms.Cursors.Default
        Me.savetocsv.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.savetocsv.ForeColor = System.Drawing.SystemColors.ControlText
        Me.savetocsv.Location = New System.Drawing.Point(264, 352)
        Me.savetocsv.Name = "savetocsv"
        Me.savetocsv.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.savetocsv.Size = New System.Drawing.Size(162, 25)
        Me.savetocsv.TabIndex = 5
        Me.savetocsv.Text = "Save to CSV"
        Me.savetocsv.UseVisualStyleBackColor = False
        '
        'pt_tolerance_NumericUpDown1
        '
        Me.pt_tolerance_NumericUpDown1.Increment = New Decimal(New Integer() {10, 0, 0, 0})
        Me.pt_tolerance_NumericUpDown1.Location = New System.Drawing.Point(104, 321)
        Me.pt_tolerance_NumericUpDown1.Maximum = New Decimal(New Integer() {1000, 0, 0, 0})
        Me.pt_tolerance_NumericUpDown1.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.pt_tolerance_NumericUpDown1.Name = "pt_tolerance_NumericUpDown1"
        Me.pt_tolerance_NumericUpDown1.Size = New System.Drawing.Size(73, 21)
        Me.pt_tolerance_NumericUpDown1.TabIndex = 6
        Me.pt_tolerance_NumericUpDown1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.pt_tolerance_NumericUpDown1.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'pt_tolerance_Label1
        '
        Me.pt_tolerance_Label1.AutoSize = True
        Me.pt_tolerance_Label1.Location = New System.Drawing.Point(12, 324)
        Me.pt_tolerance_Label1.Name = "pt_tolerance_Label1"
        Me.pt_tolerance_Label1.Size = New System.Drawing.Size(54, 13)
        Me.pt_tolerance_Label1.TabIndex = 7
        Me.pt_tolerance_Label1.Text = "Tolerance"
        '
        'pt_tolerance_button
        '
        Me.pt_tolerance_button.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.pt_tolerance_button.Location = New System.Drawing.Point(264, 321)
        Me.pt_tolerance_button.Name = "pt_tolerance_button"
        Me.pt_tolerance_button.Size = New System.Drawing.Size(162, 25)
        Me.pt_tolerance_button.TabIndex = 8
        Me.pt_tolerance_button.Text = "Re-calc"
        Me.pt_tolerance_button.UseVisualStyleBackColor = True
        '
        'Button_deletehighlighted
        '
        Me.Button_deletehighlighted.BackColor = System.Drawing.SystemColors.Control
        Me.Button_deletehighlighted.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button_deletehighlighted.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_deletehighlighted.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_deletehighlighted.Location = New System.Drawing.Point(432, 321)
        Me.Button_deletehighlighted.Name = "Button_deletehighlighted"
        Me.Button_deletehighlighted.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_deletehighlighted.Size = New System.Drawing.Size(223, 25)
        Me.Button_deletehighlighted.TabIndex = 9
        Me.Button_deletehighlighted.Text = "Delete Highlighted Points"
        Me.Button_deletehighlighted.UseVisualStyleBackColor = False
        Me.Button_deletehighlighted.Visible = False
        '
        'Button_place_error_circles
        '
        Me.Button_place_error_circles.BackColor = System.Drawing.SystemColors.Control
        Me.Button_place_error_circles.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button_place_error_circles.DialogResult = System.Windows.Forms.DialogResult.Ignore
        Me.Button_place_error_circles.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button_place_error_circles.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_place_error_circles.Location = New System.Drawing.Point(15, 352)
        Me.Button_place_error_circles.Name = "Button_place_error_circles"
        Me.Button_place_error_circles.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button_place_error_circles.Size = New System.Drawing.Size(162, 25)
        Me.Button_place_error_circles.TabIndex = 10
        Me.Button_place_error_circles.Text = "Place Error Circles"
        Me.Button_place_error_circles.UseVisualStyleBackColor = False
        '
        'form_listdata_cols
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(667, 384)
        Me.Controls.Add(Me.Button_place_error_circles)
        Me.Controls.Add(Me.Button_deletehighlighted)
        Me.Controls.Add(Me.pt_tolerance_button)
        Me.Controls.Add(Me.pt_tolerance_Label1)
        Me.Controls.Add(Me.pt_tolerance_NumericUpDown1)
        Me.Controls.Add(Me.savetocsv)
        Me.Controls.Add(Me.Listbox1)
        Me.Controls.Add(Me.lab_heading)
        Me.Controls.Add(Me.CommandButton1)
        Me.Controls.Add(Me.CommandButton2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximumSize = New System.Drawing.Size(683, 423)
        Me.MinimizeBox = False
        Me.Name = "form_listdata_cols"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.pt_tolerance_NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Listbox1 As System.Windows.Forms.ListView
    Friend WithEvents ptnumber As System.Windows.Forms.ColumnHeader
    Friend WithEvents Easting As System.Windows.Forms.ColumnHeader
    Friend WithEvents Northing As System.Windows.Forms.ColumnHeader
    Friend WithEvents Elevation As System.Windows.Forms.ColumnHeader
    Friend WithEvents Distance As System.Windows.Forms.ColumnHeader
    Friend WithEvents Description As System.Windows.Forms.ColumnHeader
    Friend WithEvents SaveFileDialog_csv As System.Windows.Forms.SaveFileDialog
    Public WithEvents savetocsv As System.Windows.Forms.Button
    Friend WithEvents pt_tolerance_NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents pt_tolerance_Label1 As System.Windows.Forms.Label
    Friend WithEvents pt_tolerance_button As System.Windows.Forms.Button
    Public WithEvents Button_deletehighlighted As System.Windows.Forms.Button
    Public WithEvents Button_place_error_circles As System.Windows.Forms.Button
End Class

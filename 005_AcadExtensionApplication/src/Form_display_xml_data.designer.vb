<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_display_xml_data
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
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.ListView_COORDINATES = New System.Windows.Forms.ListView()
        Me.Point_number = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.PN_Name = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Easting = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Northing = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Elevation = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.OrigCode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Processed_Code = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ListView_OBSERVATIONS = New System.Windows.Forms.ListView()
        Me.BASEpoint = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.TOPOINT = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Bearing = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.vertaz = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Slopedistance = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.rawcode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.processedcode = CType(New System.Windows.Forms.ColumnHeader(), System.Windows.Forms.ColumnHeader)
        Me.Button_cancel = New System.Windows.Forms.Button()
        Me.Button_InsertPoints = New System.Windows.Forms.Button()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.SuspendLayout()
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(12, 14)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(730, 327)
        Me.TabControl1.TabIndex = 0
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.ListView_COORDINATES)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(722, 301)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "COORDINATES"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'ListView_COORDINATES
        '
        Me.ListView_COORDINATES.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Point_number, Me.PN_Name, Me.Easting, Me.Northing, Me.Elevation, Me.OrigCode, Me.Processed_Code})
        Me.ListView_COORDINATES.FullRowSelect = True
        Me.ListView_COORDINATES.GridLines = True
        Me.ListView_COORDINATES.Location = New System.Drawing.Point(-4, 0)
        Me.ListView_COORDINATES.MultiSelect = False
        Me.ListView_COORDINATES.Name = "ListView_COORDINATES"
        Me.ListView_COORDINATES.Size = New System.Drawing.Size(723, 301)
        Me.ListView_COORDINATES.TabIndex = 0
        Me.ListView_COORDINATES.UseCompatibleStateImageBehavior = False
        Me.ListView_COORDINATES.View = System.Windows.Forms.View.Details
        '
        'Point_number
        '
        Me.Point_number.Text = "Number"
        '
        'PN_Name
        '
        Me.PN_Name.Text = "Name"
        Me.PN_Name.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Easting
        '
        Me.Easting.Text = "Easting"
        Me.Easting.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Easting.Width = 120
        '
        'Northing
        '
        Me.Northing.Text = "Northing"
        Me.Northing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Northing.Width = 120
        '
        'Elevation
        '
        Me.Elevation.Text = "Elevation"
        Me.Elevation.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Elevation.Width = 100
        '
        'OrigCode
        '
        Me.OrigCode.Text = "Orig.Code"
        Me.OrigCode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.OrigCode.Width = 80
        '
        'Processed_Code
        '
        Me.Processed_Code.Text = "Processed Code"
        Me.Processed_Code.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Processed_Code.Width = 160
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.ListView_OBSERVATIONS)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(722, 301)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "OBSERVATIONS"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ListView_OBSERVATIONS
        '
        Me.ListView_OBSERVATIONS.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.BASEpoint, Me.TOPOINT, Me.Bearing, Me.vertaz, Me.Slopedistance, Me.rawcode, Me.processedcode})
        Me.ListView_OBSERVATIONS.FullRowSelect = True
        Me.ListView_OBSERVATIONS.GridLines = True
        Me.ListView_OBSERVATIONS.Location = New System.Drawing.Point(0, 3)
        Me.ListView_OBSERVATIONS.MultiSelect = False
        Me.ListView_OBSERVATIONS.Name = "ListView_OBSERVATIONS"
        Me.ListView_OBSERVATIONS.Size = New System.Drawing.Size(719, 295)
        Me.ListView_OBSERVATIONS.TabIndex = 0
        Me.ListView_OBSERVATIONS.UseCompatibleStateImageBehavior = False
        Me.ListView_OBSERVATIONS.View = System.Windows.Forms.View.Details
        '
        'BASEpoint
        '
        Me.BASEpoint.Text = "Ins. Pt"
        '
        'TOPOINT
        '
        Me.TOPOINT.Text = "To Point"
        Me.TOPOINT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Bearing
        '
        Me.Bearing.Text = "Bearing"
        Me.Bearing.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Bearing.Width = 100
        '
        'vertaz
        '
        Me.vertaz.Text = "Vertical"
        Me.vertaz.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.vertaz.Width = 100
        '
        'Slopedistance
        '
        Me.Slopedistance.Text = "Slope Distance"
        Me.Slopedistance.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Slopedistance.Width = 100
        '
        'rawcode
        '
        Me.rawcode.Text = "Orig.Code"
        Me.rawcode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.rawcode.Width = 100
        '
        'processedcode
        '
        Me.processedcode.Text = "Processed Code"
        Me.processedcode.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.processedcode.Width = 150
        '
        'Button_cancel
        '
        Me.Button_cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Button_cancel.Location = New System.Drawing.Point(663, 343)
        Me.Button_cancel.Name = "Button_cancel"
        Me.Button_cancel.Size = New System.Drawing.Size(75, 23)
        Me.Button_cancel.TabIndex = 1
        Me.Button_cancel.Text = "Cancel"
        Me.Button_cancel.UseVisualStyleBackColor = True
        '
        'Button_InsertPoints
        '
        Me.Button_InsertPoints.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Button_InsertPoints.Location = New System.Drawing.Point(533, 343)
        Me.Button_InsertPoints.Name = "Button_InsertPoints"
        Me.Button_InsertPoints.Size = New System.Drawing.Size(124, 23)
        Me.Button_InsertPoints.TabIndex = 2
        Me.Button_InsertPoints.Text = "Insert Points"
        Me.Button_InsertPoints.UseVisualStyleBackColor = True
        '
        'Form_display_xml_data
        '
        Me.AcceptButton = Me.Button_InsertPoints
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Button_cancel
        Me.ClientSize = New System.Drawing.Size(754, 369)
        Me.Controls.Add(Me.Button_InsertPoints)
        Me.Controls.Add(Me.Button_cancel)
        Me.Controls.Add(Me.TabControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "Form_display_xml_data"
        Me.Text = "XML DATA IMPORT"
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents ListView_COORDINATES As System.Windows.Forms.ListView
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents ListView_OBSERVATIONS As System.Windows.Forms.ListView
    Friend WithEvents Point_number As System.Windows.Forms.ColumnHeader
    Friend WithEvents PN_Name As System.Windows.Forms.ColumnHeader
    Friend WithEvents Easting As System.Windows.Forms.ColumnHeader
    Friend WithEvents Northing As System.Windows.Forms.ColumnHeader
    Friend WithEvents Elevation As System.Windows.Forms.ColumnHeader
    Friend WithEvents OrigCode As System.Windows.Forms.ColumnHeader
    Friend WithEvents Processed_Code As System.Windows.Forms.ColumnHeader
    Friend WithEvents Button_cancel As System.Windows.Forms.Button
    Friend WithEvents Button_InsertPoints As System.Windows.Forms.Button
    Friend WithEvents BASEpoint As System.Windows.Forms.ColumnHeader
    Friend WithEvents TOPOINT As System.Windows.Forms.ColumnHeader
    Friend WithEvents Bearing As System.Windows.Forms.ColumnHeader
    Friend WithEvents vertaz As System.Windows.Forms.ColumnHeader
    Friend WithEvents Slopedistance As System.Windows.Forms.ColumnHeader
    Friend WithEvents rawcode As System.Windows.Forms.ColumnHeader
    Friend WithEvents processedcode As System.Windows.Forms.ColumnHeader
End Class

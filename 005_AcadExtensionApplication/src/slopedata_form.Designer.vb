<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class slopedata_form
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents p1_number As System.Windows.Forms.Label
	Public WithEvents p1_east As System.Windows.Forms.Label
	Public WithEvents p1_north As System.Windows.Forms.Label
	Public WithEvents p1_elev As System.Windows.Forms.Label
	Public WithEvents p1_descr As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents p2_number As System.Windows.Forms.Label
	Public WithEvents p2_east As System.Windows.Forms.Label
	Public WithEvents p2_north As System.Windows.Forms.Label
	Public WithEvents p2_elev As System.Windows.Forms.Label
	Public WithEvents p2_descr As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents slopedist As System.Windows.Forms.Label
	Public WithEvents hordist As System.Windows.Forms.Label
	Public WithEvents vertdist As System.Windows.Forms.Label
	Public WithEvents slope1 As System.Windows.Forms.Label
	Public WithEvents slopepercent As System.Windows.Forms.Label
	Public WithEvents Results As System.Windows.Forms.GroupBox
	Public WithEvents CommandButton1 As System.Windows.Forms.Button
	Public WithEvents CommandButton2 As System.Windows.Forms.Button
	Public WithEvents CommandButton3 As System.Windows.Forms.Button
	Public WithEvents CommandButton4 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()>
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(slopedata_form))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.p1_number = New System.Windows.Forms.Label
		Me.p1_east = New System.Windows.Forms.Label
		Me.p1_north = New System.Windows.Forms.Label
		Me.p1_elev = New System.Windows.Forms.Label
		Me.p1_descr = New System.Windows.Forms.Label
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.p2_number = New System.Windows.Forms.Label
		Me.p2_east = New System.Windows.Forms.Label
		Me.p2_north = New System.Windows.Forms.Label
		Me.p2_elev = New System.Windows.Forms.Label
		Me.p2_descr = New System.Windows.Forms.Label
		Me.Results = New System.Windows.Forms.GroupBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.slopedist = New System.Windows.Forms.Label
		Me.hordist = New System.Windows.Forms.Label
		Me.vertdist = New System.Windows.Forms.Label
		Me.slope1 = New System.Windows.Forms.Label
		Me.slopepercent = New System.Windows.Forms.Label
		Me.CommandButton1 = New System.Windows.Forms.Button
		Me.CommandButton2 = New System.Windows.Forms.Button
		Me.CommandButton3 = New System.Windows.Forms.Button
		Me.CommandButton4 = New System.Windows.Forms.Button
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Frame1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Results.SuspendLayout()
		Me.SuspendLayout()
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.p1_number)
		Me.Frame1.Controls.Add(Me.p1_east)
		Me.Frame1.Controls.Add(Me.p1_north)
		Me.Frame1.Controls.Add(Me.p1_elev)
		Me.Frame1.Controls.Add(Me.p1_descr)
		Me.Frame1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(8, 8)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(217, 150)
		Me.Frame1.TabIndex = 0
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Point 1"
		Me.p1_number.BackColor = System.Drawing.SystemColors.Control
		Me.p1_number.Cursor = System.Windows.Forms.Cursors.Default
		Me.p1_number.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.p1_number.ForeColor = System.Drawing.SystemColors.ControlText
		Me.p1_number.Location = New System.Drawing.Point(96, 12)
		Me.p1_number.Name = "p1_number"
		Me.p1_number.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.p1_number.Size = New System.Drawing.Size(104, 24)
		Me.p1_number.TabIndex = 0
		Me.p1_number.Text = "Point 1:"
		Me.p1_number.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.p1_east.BackColor = System.Drawing.SystemColors.Control
		Me.p1_east.Cursor = System.Windows.Forms.Cursors.Default
		Me.p1_east.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.p1_east.ForeColor = System.Drawing.SystemColors.ControlText
		Me.p1_east.Location = New System.Drawing.Point(95, 73)
		Me.p1_east.Name = "p1_east"
		Me.p1_east.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.p1_east.Size = New System.Drawing.Size(104, 24)
		Me.p1_east.TabIndex = 1
		Me.p1_east.Text = "Point 1:"
		Me.p1_east.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.p1_north.BackColor = System.Drawing.SystemColors.Control
		Me.p1_north.Cursor = System.Windows.Forms.Cursors.Default
		Me.p1_north.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.p1_north.ForeColor = System.Drawing.SystemColors.ControlText
		Me.p1_north.Location = New System.Drawing.Point(97, 97)
		Me.p1_north.Name = "p1_north"
		Me.p1_north.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.p1_north.Size = New System.Drawing.Size(104, 24)
		Me.p1_north.TabIndex = 2
		Me.p1_north.Text = "Point 1:"
		Me.p1_north.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.p1_elev.BackColor = System.Drawing.SystemColors.Control
		Me.p1_elev.Cursor = System.Windows.Forms.Cursors.Default
		Me.p1_elev.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.p1_elev.ForeColor = System.Drawing.SystemColors.ControlText
		Me.p1_elev.Location = New System.Drawing.Point(96, 121)
		Me.p1_elev.Name = "p1_elev"
		Me.p1_elev.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.p1_elev.Size = New System.Drawing.Size(104, 24)
		Me.p1_elev.TabIndex = 3
		Me.p1_elev.Text = "Point 1:"
		Me.p1_elev.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.p1_descr.BackColor = System.Drawing.SystemColors.Control
		Me.p1_descr.Cursor = System.Windows.Forms.Cursors.Default
		Me.p1_descr.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.p1_descr.ForeColor = System.Drawing.SystemColors.ControlText
		Me.p1_descr.Location = New System.Drawing.Point(95, 36)
		Me.p1_descr.Name = "p1_descr"
		Me.p1_descr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.p1_descr.Size = New System.Drawing.Size(104, 24)
		Me.p1_descr.TabIndex = 4
		Me.p1_descr.Text = "Description"
		Me.p1_descr.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.p2_number)
		Me.Frame2.Controls.Add(Me.p2_east)
		Me.Frame2.Controls.Add(Me.p2_north)
		Me.Frame2.Controls.Add(Me.p2_elev)
		Me.Frame2.Controls.Add(Me.p2_descr)
		Me.Frame2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(249, 8)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(201, 150)
		Me.Frame2.TabIndex = 1
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Point 2"
		Me.p2_number.BackColor = System.Drawing.SystemColors.Control
		Me.p2_number.Cursor = System.Windows.Forms.Cursors.Default
		Me.p2_number.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.p2_number.ForeColor = System.Drawing.SystemColors.ControlText
		Me.p2_number.Location = New System.Drawing.Point(73, 16)
		Me.p2_number.Name = "p2_number"
		Me.p2_number.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.p2_number.Size = New System.Drawing.Size(104, 24)
		Me.p2_number.TabIndex = 0
		Me.p2_number.Text = "Point 2"
		Me.p2_number.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.p2_east.BackColor = System.Drawing.SystemColors.Control
		Me.p2_east.Cursor = System.Windows.Forms.Cursors.Default
		Me.p2_east.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.p2_east.ForeColor = System.Drawing.SystemColors.ControlText
		Me.p2_east.Location = New System.Drawing.Point(73, 73)
		Me.p2_east.Name = "p2_east"
		Me.p2_east.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.p2_east.Size = New System.Drawing.Size(104, 24)
		Me.p2_east.TabIndex = 1
		Me.p2_east.Text = "Point 1:"
		Me.p2_east.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.p2_north.BackColor = System.Drawing.SystemColors.Control
		Me.p2_north.Cursor = System.Windows.Forms.Cursors.Default
		Me.p2_north.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.p2_north.ForeColor = System.Drawing.SystemColors.ControlText
		Me.p2_north.Location = New System.Drawing.Point(73, 97)
		Me.p2_north.Name = "p2_north"
		Me.p2_north.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.p2_north.Size = New System.Drawing.Size(104, 24)
		Me.p2_north.TabIndex = 2
		Me.p2_north.Text = "Point 1:"
		Me.p2_north.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.p2_elev.BackColor = System.Drawing.SystemColors.Control
		Me.p2_elev.Cursor = System.Windows.Forms.Cursors.Default
		Me.p2_elev.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.p2_elev.ForeColor = System.Drawing.SystemColors.ControlText
		Me.p2_elev.Location = New System.Drawing.Point(73, 121)
		Me.p2_elev.Name = "p2_elev"
		Me.p2_elev.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.p2_elev.Size = New System.Drawing.Size(104, 24)
		Me.p2_elev.TabIndex = 3
		Me.p2_elev.Text = "Point 1:"
		Me.p2_elev.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.p2_descr.BackColor = System.Drawing.SystemColors.Control
		Me.p2_descr.Cursor = System.Windows.Forms.Cursors.Default
		Me.p2_descr.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.p2_descr.ForeColor = System.Drawing.SystemColors.ControlText
		Me.p2_descr.Location = New System.Drawing.Point(73, 40)
		Me.p2_descr.Name = "p2_descr"
		Me.p2_descr.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.p2_descr.Size = New System.Drawing.Size(104, 24)
		Me.p2_descr.TabIndex = 4
		Me.p2_descr.Text = "Description"
		Me.p2_descr.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.Results.BackColor = System.Drawing.SystemColors.Control
		Me.Results.Controls.Add(Me.Label5)
		Me.Results.Controls.Add(Me.Label6)
		Me.Results.Controls.Add(Me.Label1)
		Me.Results.Controls.Add(Me.Label2)
		Me.Results.Controls.Add(Me.Label3)
		Me.Results.Controls.Add(Me.Label4)
		Me.Results.Controls.Add(Me.slopedist)
		Me.Results.Controls.Add(Me.hordist)
		Me.Results.Controls.Add(Me.vertdist)
		Me.Results.Controls.Add(Me.slope1)
		Me.Results.Controls.Add(Me.slopepercent)
		Me.Results.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Results.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Results.Location = New System.Drawing.Point(8, 163)
		Me.Results.Name = "Results"
		Me.Results.Padding = New System.Windows.Forms.Padding(0)
		Me.Results.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Results.Size = New System.Drawing.Size(442, 194)
		Me.Results.TabIndex = 2
		Me.Results.TabStop = False
		Me.Results.Text = "Results"
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(10, 22)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(113, 24)
		Me.Label1.TabIndex = 0
		Me.Label1.Text = "Horiz Dist"
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(12, 82)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(111, 24)
		Me.Label2.TabIndex = 1
		Me.Label2.Text = "Slope Dist"
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(11, 122)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(100, 24)
		Me.Label3.TabIndex = 2
		Me.Label3.Text = "Vert Dist"
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(12, 155)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(58, 24)
		Me.Label4.TabIndex = 3
		Me.Label4.Text = "Slope"
		Me.slopedist.BackColor = System.Drawing.SystemColors.Control
		Me.slopedist.Cursor = System.Windows.Forms.Cursors.Default
		Me.slopedist.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.slopedist.ForeColor = System.Drawing.SystemColors.ControlText
		Me.slopedist.Location = New System.Drawing.Point(325, 82)
		Me.slopedist.Name = "slopedist"
		Me.slopedist.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.slopedist.Size = New System.Drawing.Size(96, 24)
		Me.slopedist.TabIndex = 4
		Me.slopedist.Text = "Label5"
		Me.slopedist.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.hordist.BackColor = System.Drawing.SystemColors.Control
		Me.hordist.Cursor = System.Windows.Forms.Cursors.Default
		Me.hordist.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.hordist.ForeColor = System.Drawing.SystemColors.ControlText
		Me.hordist.Location = New System.Drawing.Point(323, 22)
		Me.hordist.Name = "hordist"
		Me.hordist.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.hordist.Size = New System.Drawing.Size(96, 24)
		Me.hordist.TabIndex = 5
		Me.hordist.Text = "hordist"
		Me.hordist.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.vertdist.BackColor = System.Drawing.SystemColors.Control
		Me.vertdist.Cursor = System.Windows.Forms.Cursors.Default
		Me.vertdist.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.vertdist.ForeColor = System.Drawing.SystemColors.ControlText
		Me.vertdist.Location = New System.Drawing.Point(324, 122)
		Me.vertdist.Name = "vertdist"
		Me.vertdist.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.vertdist.Size = New System.Drawing.Size(96, 24)
		Me.vertdist.TabIndex = 6
		Me.vertdist.Text = "Label5"
		Me.vertdist.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.slope1.BackColor = System.Drawing.SystemColors.Control
		Me.slope1.Cursor = System.Windows.Forms.Cursors.Default
		Me.slope1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.slope1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.slope1.Location = New System.Drawing.Point(76, 155)
		Me.slope1.Name = "slope1"
		Me.slope1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.slope1.Size = New System.Drawing.Size(112, 24)
		Me.slope1.TabIndex = 7
		Me.slope1.Text = "Label5"
		Me.slope1.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.slopepercent.BackColor = System.Drawing.SystemColors.Control
		Me.slopepercent.Cursor = System.Windows.Forms.Cursors.Default
		Me.slopepercent.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.slopepercent.ForeColor = System.Drawing.SystemColors.ControlText
		Me.slopepercent.Location = New System.Drawing.Point(323, 155)
		Me.slopepercent.Name = "slopepercent"
		Me.slopepercent.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.slopepercent.Size = New System.Drawing.Size(96, 24)
		Me.slopepercent.TabIndex = 8
		Me.slopepercent.Text = "Label5"
		Me.slopepercent.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.CommandButton1.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton1.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton1.Location = New System.Drawing.Point(83, 363)
		Me.CommandButton1.Name = "CommandButton1"
		Me.CommandButton1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton1.Size = New System.Drawing.Size(280, 26)
		Me.CommandButton1.TabIndex = 3
		Me.CommandButton1.Text = "Make Point 2 Point 1: Select New Point 2"
		Me.CommandButton1.UseVisualStyleBackColor = False
		Me.CommandButton2.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton2.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton2.Location = New System.Drawing.Point(83, 395)
		Me.CommandButton2.Name = "CommandButton2"
		Me.CommandButton2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton2.Size = New System.Drawing.Size(280, 26)
		Me.CommandButton2.TabIndex = 4
		Me.CommandButton2.Text = "Keep Point 1: Select New Point 2"
		Me.CommandButton2.UseVisualStyleBackColor = False
		Me.CommandButton3.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton3.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton3.Location = New System.Drawing.Point(83, 428)
		Me.CommandButton3.Name = "CommandButton3"
		Me.CommandButton3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton3.Size = New System.Drawing.Size(280, 26)
		Me.CommandButton3.TabIndex = 5
		Me.CommandButton3.Text = "Keep Point 2 : Select New Point 1"
		Me.CommandButton3.UseVisualStyleBackColor = False
		Me.CommandButton4.BackColor = System.Drawing.SystemColors.Control
		Me.CommandButton4.Cursor = System.Windows.Forms.Cursors.Default
		Me.CommandButton4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.CommandButton4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CommandButton4.Location = New System.Drawing.Point(83, 459)
		Me.CommandButton4.Name = "CommandButton4"
		Me.CommandButton4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CommandButton4.Size = New System.Drawing.Size(280, 26)
		Me.CommandButton4.TabIndex = 6
		Me.CommandButton4.Text = "Select 2 New Points"
		Me.CommandButton4.UseVisualStyleBackColor = False
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(10, 52)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(101, 24)
		Me.Label5.TabIndex = 9
		Me.Label5.Text = "Horiz Bearing"
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(290, 52)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(128, 24)
		Me.Label6.TabIndex = 10
		Me.Label6.Text = "Label6"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 17.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(462, 497)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Results)
		Me.Controls.Add(Me.CommandButton1)
		Me.Controls.Add(Me.CommandButton2)
		Me.Controls.Add(Me.CommandButton3)
		Me.Controls.Add(Me.CommandButton4)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "slopedata_form"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Frame1.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Results.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
#End Region 
End Class

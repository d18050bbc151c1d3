''' <summary>
''' Builds a fixed-layout editing form inside a panel handed in by the caller and reports user
''' activity back through the IEditor2 interface. The constructor creates every control, places it
''' in pixel coordinates, adds it to the panel or a group box, and then wires change and click
''' events. Each wired text, check and selection change, and the Delete button, goes to dataEdit,
''' which raises the argument-free dataEditE. The two pointer buttons instead raise buttonclick,
''' carrying the start or end chainage text box. The fid property reads and writes the identifier
''' stored from the constructor's classID.
''' </summary>
Public Class clsEd2Tab62
    Implements IEditor2

    ''' <summary>
    ''' Backing store for fid. It is seeded from the constructor's classID and replaced whenever fid
    ''' is set, with no check for Nothing or for repeated values.
    ''' </summary>
    Dim _Fid As String
    ''' <summary>
    ''' Raised by the two pointer buttons with the text box each one belongs to, so a listener knows
    ''' which chainage field is being picked for without needing the button or the sender.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Signals that some wired input changed. It carries no arguments, so a listener cannot tell
    ''' which control fired or what its new value is and must read the public controls itself.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Attached to cmd018StartChainage_x1.Click in the constructor. VB's relaxed delegate
    ''' conversion lets this parameterless Sub serve as the click handler, dropping sender and event
    ''' args. It can also be called directly through IEditor2 to act as if the button were pressed.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD018StartChainage_x1)
    End Sub

    ''' <summary>
    ''' Same as buttonStartclicked but for the end button, passing txtD018EndChainage_x2. It is also
    ''' callable directly through IEditor2.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD018EndChainage_x2)
    End Sub
    ''' <summary>
    ''' Shared target of every change handler attached in the constructor. Relaxed delegate
    ''' conversion lets this one parameterless Sub stand in for TextChanged, CheckedChanged,
    ''' SelectedIndexChanged and Click alike.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Panel1 here is the parameter, which shadows the public field of the same name, so every
    ''' layout call below acts on the caller's panel. The panel's Location, Size, Font, Name,
    ''' Padding and TabIndex are overwritten, so any earlier values the caller set on these do not
    ''' survive.
    ''' </summary>
    Sub New(ByVal Panel1 As Panel, ByVal classID As String)


        ' Stored before any control exists, so fid already returns classID even if construction
        ' later throws.
        _Fid = classID

        ' Every control is created before any property is set or parent assigned, so none of the
        ' Controls.Add calls below receives a Nothing reference.
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label018_x8 = New System.Windows.Forms.Label
        Me.Label018_x9 = New System.Windows.Forms.Label
        Me.txtS018EndLeftFillSlope1_x9 = New System.Windows.Forms.TextBox
        Me.txtS018EndLeftCutSlope1_x8 = New System.Windows.Forms.TextBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.txtS018StartLeftFillSlope1_x4 = New System.Windows.Forms.TextBox
        Me.txtS018StartLeftCutSlope1_x3 = New System.Windows.Forms.TextBox
        Me.Label018_x3 = New System.Windows.Forms.Label
        Me.Label018_x5 = New System.Windows.Forms.Label
        Me.ComboBox4 = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label
        Me.chk058End = New System.Windows.Forms.CheckBox
        Me.chk058Start = New System.Windows.Forms.CheckBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.flex059 = New System.Windows.Forms.DataGridView
        Me.Column4 = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewButtonColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmd058Delete = New System.Windows.Forms.Button
        Me.ComboBox3 = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtD018StartChainage_x1 = New System.Windows.Forms.TextBox
        Me.cmd018StartChainage_x1 = New System.Windows.Forms.Button
        Me.txtD018EndChainage_x2 = New System.Windows.Forms.TextBox
        Me.cmd018EndChainage_x2 = New System.Windows.Forms.Button
        Me.cbo018SidetoApply_x14 = New System.Windows.Forms.ComboBox
        Me.chk018ConstantSlopes_x7 = New System.Windows.Forms.CheckBox
        Me.Label018_x1 = New System.Windows.Forms.Label
        Me.Label018_x2 = New System.Windows.Forms.Label
        Me.Label018_x14 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label()

        ' Layout is suspended on the panel and all three group boxes while children are added and
        ' positioned. The containers then lay out once at the ResumeLayout calls instead of after
        ' every change, and BeginInit on the grid likewise defers its column setup until EndInit.
        Panel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.flex059, System.ComponentModel.ISupportInitialize).BeginInit()
        ' AutoScroll gives the panel scroll bars if it is shown smaller than its content. The
        ' lowest child, GroupBox1, ends at 298 + 195 = 493 pixels, inside the 520-pixel height set
        ' below.
        Panel1.AutoScroll = True
        Panel1.Controls.Add(Me.GroupBox3)
        Panel1.Controls.Add(Me.GroupBox2)
        Panel1.Controls.Add(Me.ComboBox4)
        Panel1.Controls.Add(Me.Label12)
        Panel1.Controls.Add(Me.chk058End)
        Panel1.Controls.Add(Me.chk058Start)
        Panel1.Controls.Add(Me.GroupBox1)
        Panel1.Controls.Add(Me.ComboBox1)
        Panel1.Controls.Add(Me.Label1)
        Panel1.Controls.Add(Me.txtD018StartChainage_x1)
        Panel1.Controls.Add(Me.cmd018StartChainage_x1)
        Panel1.Controls.Add(Me.txtD018EndChainage_x2)
        Panel1.Controls.Add(Me.cmd018EndChainage_x2)
        Panel1.Controls.Add(Me.cbo018SidetoApply_x14)
        Panel1.Controls.Add(Me.chk018ConstantSlopes_x7)
        Panel1.Controls.Add(Me.Label018_x1)
        Panel1.Controls.Add(Me.Label018_x2)
        Panel1.Controls.Add(Me.Label018_x14)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(100, 30)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(480, 520)
        Panel1.TabIndex = 2

        ' Children of a group box use coordinates relative to that box. For example, Label018_x8
        ' at (6, 25) inside GroupBox3, whose origin is (9, 196), lands at (15, 221) on the panel.
        Me.GroupBox3.Controls.Add(Me.Label018_x8)
        Me.GroupBox3.Controls.Add(Me.Label018_x9)
        Me.GroupBox3.Controls.Add(Me.txtS018EndLeftFillSlope1_x9)
        Me.GroupBox3.Controls.Add(Me.txtS018EndLeftCutSlope1_x8)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 196)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(456, 55)
        Me.GroupBox3.TabIndex = 8
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "End Conditions"
        Me.Label018_x8.BackColor = System.Drawing.SystemColors.Control
        Me.Label018_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label018_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label018_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label018_x8.Location = New System.Drawing.Point(6, 25)
        Me.Label018_x8.Name = "Label018_x8"
        Me.Label018_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label018_x8.Size = New System.Drawing.Size(110, 24)
        Me.Label018_x8.TabIndex = 33
        Me.Label018_x8.Text = "End Cut Slope 1:"

        Me.Label018_x9.BackColor = System.Drawing.SystemColors.Control
        Me.Label018_x9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label018_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label018_x9.ForeColor = System.Drawing.SystemColors.ControlText

        Me.Label018_x9.Location = New System.Drawing.Point(204, 25)
        Me.Label018_x9.Name = "Label018_x9"
        Me.Label018_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label018_x9.Size = New System.Drawing.Size(100, 24)
        Me.Label018_x9.TabIndex = 35
        Me.Label018_x9.Text = "End Fill Slope 1:"

        Me.txtS018EndLeftFillSlope1_x9.AcceptsReturn = True
        Me.txtS018EndLeftFillSlope1_x9.BackColor = System.Drawing.SystemColors.Window
        Me.txtS018EndLeftFillSlope1_x9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS018EndLeftFillSlope1_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS018EndLeftFillSlope1_x9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS018EndLeftFillSlope1_x9.Location = New System.Drawing.Point(310, 22)
        ' MaxLength 0 raises the limit to the text box's default maximum, so long entries are not
        ' cut short. The same setting is used on every text box in this form.
        Me.txtS018EndLeftFillSlope1_x9.MaxLength = 0
        Me.txtS018EndLeftFillSlope1_x9.Name = "txtS018EndLeftFillSlope1_x9"
        Me.txtS018EndLeftFillSlope1_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS018EndLeftFillSlope1_x9.Size = New System.Drawing.Size(65, 21)
        Me.txtS018EndLeftFillSlope1_x9.TabIndex = 13
        Me.txtS018EndLeftCutSlope1_x8.AcceptsReturn = True
        Me.txtS018EndLeftCutSlope1_x8.BackColor = System.Drawing.SystemColors.Window
        Me.txtS018EndLeftCutSlope1_x8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS018EndLeftCutSlope1_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS018EndLeftCutSlope1_x8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS018EndLeftCutSlope1_x8.Location = New System.Drawing.Point(122, 22)
        Me.txtS018EndLeftCutSlope1_x8.MaxLength = 0
        Me.txtS018EndLeftCutSlope1_x8.Name = "txtS018EndLeftCutSlope1_x8"
        Me.txtS018EndLeftCutSlope1_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS018EndLeftCutSlope1_x8.Size = New System.Drawing.Size(65, 21)
        Me.txtS018EndLeftCutSlope1_x8.TabIndex = 12

        ' GroupBox2 spans y 116 to 166 on the panel. This leaves the row at y 172 for
        ' chk018ConstantSlopes_x7 before GroupBox3 starts at y 196.
        Me.GroupBox2.Controls.Add(Me.txtS018StartLeftFillSlope1_x4)
        Me.GroupBox2.Controls.Add(Me.txtS018StartLeftCutSlope1_x3)
        Me.GroupBox2.Controls.Add(Me.Label018_x3)
        Me.GroupBox2.Controls.Add(Me.Label018_x5)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 116)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(457, 50)
        Me.GroupBox2.TabIndex = 8
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Start Conditions"
        Me.txtS018StartLeftFillSlope1_x4.AcceptsReturn = True
        Me.txtS018StartLeftFillSlope1_x4.BackColor = System.Drawing.SystemColors.Window
        Me.txtS018StartLeftFillSlope1_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS018StartLeftFillSlope1_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS018StartLeftFillSlope1_x4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS018StartLeftFillSlope1_x4.Location = New System.Drawing.Point(311, 21)
        Me.txtS018StartLeftFillSlope1_x4.MaxLength = 0
        Me.txtS018StartLeftFillSlope1_x4.Name = "txtS018StartLeftFillSlope1_x4"
        Me.txtS018StartLeftFillSlope1_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS018StartLeftFillSlope1_x4.Size = New System.Drawing.Size(65, 21)
        Me.txtS018StartLeftFillSlope1_x4.TabIndex = 7
        Me.txtS018StartLeftCutSlope1_x3.AcceptsReturn = True
        Me.txtS018StartLeftCutSlope1_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtS018StartLeftCutSlope1_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS018StartLeftCutSlope1_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS018StartLeftCutSlope1_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS018StartLeftCutSlope1_x3.Location = New System.Drawing.Point(123, 21)
        Me.txtS018StartLeftCutSlope1_x3.MaxLength = 0
        Me.txtS018StartLeftCutSlope1_x3.Name = "txtS018StartLeftCutSlope1_x3"
        Me.txtS018StartLeftCutSlope1_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS018StartLeftCutSlope1_x3.Size = New System.Drawing.Size(65, 21)
        Me.txtS018StartLeftCutSlope1_x3.TabIndex = 6
        Me.Label018_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label018_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label018_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label018_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label018_x3.Location = New System.Drawing.Point(6, 24)
        Me.Label018_x3.Name = "Label018_x3"
        Me.Label018_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label018_x3.Size = New System.Drawing.Size(171, 15)
        Me.Label018_x3.TabIndex = 25
        Me.Label018_x3.Text = "Start Cut Slope 1:"

        Me.Label018_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label018_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label018_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label018_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label018_x5.Location = New System.Drawing.Point(205, 24)
        Me.Label018_x5.Name = "Label018_x5"
        Me.Label018_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label018_x5.Size = New System.Drawing.Size(171, 15)
        Me.Label018_x5.TabIndex = 29
        Me.Label018_x5.Text = "Start Fill Slope 1:"

        ' DropDownList limits the choice to the six listed methods. Nothing sets SelectedIndex
        ' here, so it starts at -1 and shows blank until a caller picks an entry. SelectedIndex
        ' reports a position in this list, so inserting or reordering entries shifts every later
        ' index.
        Me.ComboBox4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox4.Items.AddRange(New Object() {"Slope 1:", "Grade %", "No Batters", "Offset Overrides Only", "Fixed Width from CL", "Fixed Width from last Code"})

        Me.ComboBox4.Location = New System.Drawing.Point(131, 59)
        Me.ComboBox4.Name = "ComboBox4"
        Me.ComboBox4.Size = New System.Drawing.Size(192, 21)
        Me.ComboBox4.TabIndex = 53


        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(6, 62)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(171, 24)
        Me.Label12.TabIndex = 54
        Me.Label12.Text = "Override Method"

        ' Both lock boxes start checked. Their CheckedChanged handlers are attached only at the
        ' end of the constructor, so these starting values do not raise dataEditE.
        Me.chk058End.BackColor = System.Drawing.SystemColors.Control
        Me.chk058End.Checked = True
        Me.chk058End.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk058End.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk058End.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk058End.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk058End.Location = New System.Drawing.Point(229, 32)
        Me.chk058End.Name = "chk058End"
        Me.chk058End.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk058End.Size = New System.Drawing.Size(97, 24)
        Me.chk058End.TabIndex = 48
        Me.chk058End.Text = "Lock to End"
        Me.chk058End.UseVisualStyleBackColor = False
        Me.chk058Start.BackColor = System.Drawing.SystemColors.Control
        Me.chk058Start.Checked = True
        Me.chk058Start.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk058Start.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk058Start.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk058Start.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk058Start.Location = New System.Drawing.Point(229, 8)
        Me.chk058Start.Name = "chk058Start"
        Me.chk058Start.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk058Start.Size = New System.Drawing.Size(97, 24)
        Me.chk058Start.TabIndex = 47
        Me.chk058Start.Text = "Lock to Start"
        Me.chk058Start.UseVisualStyleBackColor = False

        ' GroupBox1 holds the override grid with a selection row beneath it. Grid, combo and
        ' Delete button all share the same box-relative origin at (9, 298) on the panel.
        Me.GroupBox1.Controls.Add(Me.flex059)
        Me.GroupBox1.Controls.Add(Me.cmd058Delete)
        Me.GroupBox1.Controls.Add(Me.ComboBox3)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 298)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(456, 195)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Offset Overrides - Maximum Offset Control"
        ' AutoSize header height lets the header row grow to fit its text instead of clipping it.
        Me.flex059.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' Columns are added in the order combo, button, text. Cell index 0 is therefore the Adjust
        ' Offset choice, 1 the narrow button and 2 the object identification, and any code that
        ' reads cells by index depends on this order.
        Me.flex059.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column6, Me.Column5})
        ' EditOnEnter puts a cell into edit mode as soon as it gets focus. A combo cell therefore
        ' opens for selection on the first click rather than after a second click or keystroke.
        Me.flex059.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flex059.Location = New System.Drawing.Point(6, 19)
        Me.flex059.Name = "flex059"
        ' Hiding row headers gives the three columns the whole 445-pixel grid width.
        Me.flex059.RowHeadersVisible = False
        Me.flex059.Size = New System.Drawing.Size(445, 132)
        Me.flex059.TabIndex = 54
        ' No Items are added to this combo column here. A cell value not found in the column's
        ' Items raises the grid's DataError, which the handler at the end of this class swallows.
        Me.Column4.HeaderText = "Adjust Offset"
        Me.Column4.Name = "Column4"
        Me.Column4.ToolTipText = "The Code offset can be set to an object, a drawing layer or an alignment"
        Me.Column6.HeaderText = ""
        Me.Column6.Name = "Column6"
        Me.Column6.Width = 20
        ' Fill makes this column take whatever width the other two leave. With Column4 at the
        ' default 100 pixels and Column6 at 20, it gets roughly 325 of the grid's 445 pixels, less
        ' borders and any vertical scroll bar.
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column5.HeaderText = "Object Identification"
        Me.Column5.Name = "Column5"
        Me.cmd058Delete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd058Delete.Location = New System.Drawing.Point(376, 160)
        Me.cmd058Delete.Name = "cmd058Delete"
        Me.cmd058Delete.Size = New System.Drawing.Size(69, 21)
        Me.cmd058Delete.TabIndex = 53
        Me.cmd058Delete.Text = "Delete"
        Me.cmd058Delete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd058Delete.UseVisualStyleBackColor = True
        ' DropDownList with no items added here, so the user cannot type a value and the box stays
        ' empty until items are supplied.
        Me.ComboBox3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox3.FormattingEnabled = True
        Me.ComboBox3.Location = New System.Drawing.Point(102, 160)
        Me.ComboBox3.Name = "ComboBox3"
        Me.ComboBox3.Size = New System.Drawing.Size(122, 21)
        Me.ComboBox3.TabIndex = 51
        ' AutoSize with no text keeps this label at zero width. Once text is assigned it grows
        ' rightward from x 230, next to ComboBox3 which ends at 224.
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(230, 164)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(0, 13)
        Me.Label3.TabIndex = 49
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 163)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 13)
        Me.Label2.TabIndex = 48
        Me.Label2.Text = "Selection Method"

        ' Sits at x 179 with width 274, ending at 453, so it lines up with the right edge of the
        ' 456-wide group boxes.
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Location = New System.Drawing.Point(179, 257)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(274, 21)
        Me.ComboBox1.TabIndex = 46
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 260)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(171, 24)
        Me.Label1.TabIndex = 45
        Me.Label1.Text = "Project to Surface (Override)"

        ' This box spans x 131 to 196. The pointer button at 202 leaves a 6-pixel gap, and the
        ' button ends at 223, just before the lock check boxes at 229.
        Me.txtD018StartChainage_x1.AcceptsReturn = True
        Me.txtD018StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtD018StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD018StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD018StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD018StartChainage_x1.Location = New System.Drawing.Point(131, 8)
        Me.txtD018StartChainage_x1.MaxLength = 0
        Me.txtD018StartChainage_x1.Name = "txtD018StartChainage_x1"
        Me.txtD018StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD018StartChainage_x1.Size = New System.Drawing.Size(65, 21)
        Me.txtD018StartChainage_x1.TabIndex = 0

        Me.cmd018StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        Me.cmd018StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd018StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd018StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd018StartChainage_x1.Location = New System.Drawing.Point(202, 8)
        Me.cmd018StartChainage_x1.Name = "cmd018StartChainage_x1"
        Me.cmd018StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd018StartChainage_x1.Size = New System.Drawing.Size(21, 21)
        Me.cmd018StartChainage_x1.TabIndex = 1
        Me.cmd018StartChainage_x1.UseVisualStyleBackColor = False

        Me.txtD018EndChainage_x2.AcceptsReturn = True
        Me.txtD018EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD018EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD018EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD018EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD018EndChainage_x2.Location = New System.Drawing.Point(131, 32)
        Me.txtD018EndChainage_x2.MaxLength = 0
        Me.txtD018EndChainage_x2.Name = "txtD018EndChainage_x2"
        Me.txtD018EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD018EndChainage_x2.Size = New System.Drawing.Size(65, 21)
        Me.txtD018EndChainage_x2.TabIndex = 2

        Me.cmd018EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd018EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd018EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd018EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd018EndChainage_x2.Location = New System.Drawing.Point(202, 32)
        Me.cmd018EndChainage_x2.Name = "cmd018EndChainage_x2"
        Me.cmd018EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd018EndChainage_x2.Size = New System.Drawing.Size(21, 21)
        Me.cmd018EndChainage_x2.TabIndex = 3
        Me.cmd018EndChainage_x2.UseVisualStyleBackColor = False

        ' No items are added to this list here, so the user cannot change its selection, and
        ' SelectedIndexChanged cannot reach dataEdit from the user, until it is filled.
        Me.cbo018SidetoApply_x14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo018SidetoApply_x14.Location = New System.Drawing.Point(131, 86)
        Me.cbo018SidetoApply_x14.Name = "cbo018SidetoApply_x14"
        Me.cbo018SidetoApply_x14.Size = New System.Drawing.Size(192, 21)
        Me.cbo018SidetoApply_x14.TabIndex = 4

        ' Starts checked, and like the lock boxes this happens before its handler is attached, so
        ' construction raises no dataEditE.
        Me.chk018ConstantSlopes_x7.BackColor = System.Drawing.SystemColors.Control
        Me.chk018ConstantSlopes_x7.Checked = True
        Me.chk018ConstantSlopes_x7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk018ConstantSlopes_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk018ConstantSlopes_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk018ConstantSlopes_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk018ConstantSlopes_x7.Location = New System.Drawing.Point(131, 172)
        Me.chk018ConstantSlopes_x7.Name = "chk018ConstantSlopes_x7"
        Me.chk018ConstantSlopes_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk018ConstantSlopes_x7.Size = New System.Drawing.Size(192, 24)
        Me.chk018ConstantSlopes_x7.TabIndex = 11
        Me.chk018ConstantSlopes_x7.Text = "Constant Slopes Start to End"
        Me.chk018ConstantSlopes_x7.UseVisualStyleBackColor = False
        Me.Label018_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label018_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label018_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label018_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label018_x1.Location = New System.Drawing.Point(6, 11)
        Me.Label018_x1.Name = "Label018_x1"
        Me.Label018_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label018_x1.Size = New System.Drawing.Size(171, 24)
        Me.Label018_x1.TabIndex = 16

        ' The caption comes from modPublics.zdat.variableItems.returnString, given a numeric key
        ' and the literal shown. The lookup runs inside the constructor, so whatever
        ' modPublics.zdat holds at that moment decides the text.
        Me.Label018_x1.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        Me.Label018_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label018_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label018_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label018_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label018_x2.Location = New System.Drawing.Point(6, 35)
        Me.Label018_x2.Name = "Label018_x2"
        Me.Label018_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label018_x2.Size = New System.Drawing.Size(171, 24)
        Me.Label018_x2.TabIndex = 21
        ' Same lookup as the start label, with its own key and literal, and likewise run during
        ' construction.
        Me.Label018_x2.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")

        Me.Label018_x14.BackColor = System.Drawing.SystemColors.Control
        Me.Label018_x14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label018_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label018_x14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label018_x14.Location = New System.Drawing.Point(5, 89)
        Me.Label018_x14.Name = "Label018_x14"
        Me.Label018_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label018_x14.Size = New System.Drawing.Size(171, 24)
        Me.Label018_x14.TabIndex = 44
        Me.Label018_x14.Text = "Side to Apply"

        ' ResumeLayout(False) followed by PerformLayout applies the deferred layout once for each
        ' container. The grid's EndInit then commits its columns after the boxes have settled.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.flex059, System.ComponentModel.ISupportInitialize).EndInit()

        ' Set after layout resumes. Center draws the image at its own size in the middle of the 21
        ' by 21 button, so an image larger than that is clipped rather than scaled.
        Me.cmd018EndChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd018EndChainage_x2.BackgroundImage = My.Resources.pointer
        Me.cmd018StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd018StartChainage_x1.BackgroundImage = My.Resources.pointer

        ' Handlers are attached last, after every starting text and Checked value is in place, so
        ' building the form raises no dataEditE. Any later change, including a caller assigning
        ' Text in code, does raise it. Only the controls listed here feed dataEdit, so ComboBox1,
        ' ComboBox3, ComboBox4 and cell edits inside flex059 raise no dataEditE from this class.
        AddHandler txtD018StartChainage_x1.TextChanged, AddressOf dataEdit
        AddHandler cmd018StartChainage_x1.Click, AddressOf buttonStartclicked
        AddHandler txtD018EndChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler cmd018EndChainage_x2.Click, AddressOf buttonEndclicked
        AddHandler txtS018StartLeftCutSlope1_x3.TextChanged, AddressOf dataEdit
        AddHandler txtS018StartLeftFillSlope1_x4.TextChanged, AddressOf dataEdit
        AddHandler txtS018EndLeftCutSlope1_x8.TextChanged, AddressOf dataEdit
        AddHandler txtS018EndLeftFillSlope1_x9.TextChanged, AddressOf dataEdit
        AddHandler cbo018SidetoApply_x14.SelectedIndexChanged, AddressOf dataEdit
        AddHandler chk018ConstantSlopes_x7.CheckedChanged, AddressOf dataEdit
        AddHandler chk058End.CheckedChanged, AddressOf dataEdit
        AddHandler chk058Start.CheckedChanged, AddressOf dataEdit
        ' A Delete click only raises dataEditE. This class itself removes no grid rows on that
        ' click.
        AddHandler cmd058Delete.Click, AddressOf dataEdit
        ' Routes the grid's DataError to the handler below instead of letting the grid show its
        ' default error dialog.
        AddHandler flex059.DataError, AddressOf flex53Drains_DataError

    End Sub

    ''' <summary>
    ''' With this handler attached, the grid no longer shows its own error dialog. Clearing
    ''' ThrowException keeps the exception from being rethrown, so a bad cell value, such as a combo
    ''' cell value absent from its column's Items, is dropped silently.
    ''' </summary>
    Private Sub flex53Drains_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)

        e.ThrowException = False

    End Sub


    ''' <summary>
    ''' Controls are public fields, so the hosting code reads and writes their values directly.
    ''' dataEditE carries no data, so this is the only route for values into and out of this editor.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents txtD018StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd018StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents txtD018EndChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd018EndChainage_x2 As System.Windows.Forms.Button
    Public WithEvents txtS018StartLeftCutSlope1_x3 As System.Windows.Forms.TextBox
    Public WithEvents txtS018StartLeftFillSlope1_x4 As System.Windows.Forms.TextBox
    Public WithEvents txtS018EndLeftCutSlope1_x8 As System.Windows.Forms.TextBox
    Public WithEvents txtS018EndLeftFillSlope1_x9 As System.Windows.Forms.TextBox

    Public WithEvents cbo018SidetoApply_x14 As System.Windows.Forms.ComboBox
    Public WithEvents chk018ConstantSlopes_x7 As System.Windows.Forms.CheckBox
    Public WithEvents Label018_x1 As System.Windows.Forms.Label
    Public WithEvents Label018_x2 As System.Windows.Forms.Label
    Public WithEvents Label018_x14 As System.Windows.Forms.Label
    Public WithEvents Label018_x3 As System.Windows.Forms.Label
    Public WithEvents Label018_x5 As System.Windows.Forms.Label
    Public WithEvents Label018_x8 As System.Windows.Forms.Label
    Public WithEvents Label018_x9 As System.Windows.Forms.Label
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents ComboBox3 As System.Windows.Forms.ComboBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents chk058End As System.Windows.Forms.CheckBox
    Public WithEvents chk058Start As System.Windows.Forms.CheckBox
    Public WithEvents cmd058Delete As System.Windows.Forms.Button
    Public WithEvents ComboBox4 As System.Windows.Forms.ComboBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Public WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Public so the host can fill and read the override rows directly, using the column order
    ''' fixed in the constructor.
    ''' </summary>
    Public WithEvents flex059 As System.Windows.Forms.DataGridView
    Public WithEvents Column4 As System.Windows.Forms.DataGridViewComboBoxColumn
    Public WithEvents Column6 As System.Windows.Forms.DataGridViewButtonColumn
    Public WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
    ''' <summary>
    ''' Has no body, so it returns 0, the default value for Double.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
    End Function
    ''' <summary>
    ''' Passing Nothing for data makes List.AddRange throw ArgumentNullException.
    ''' </summary>
    Public Sub fillcombos(ByVal data() As String)
        Dim cbData As New List(Of String)
        cbData.AddRange(data)
    End Sub
#Region "IEditor2"
    ''' <summary>
    ''' Plain pass-through to _Fid. Setting it after construction changes nothing on screen, because
    ''' no control displays the value.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal value As String)
            _Fid = value
        End Set
    End Property

#End Region

End Class

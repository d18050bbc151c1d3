' Builds the controls of one editor page into a panel the caller supplies, and reports user
' actions through the IEditor2 events. The panel gets chainage text boxes with pick buttons,
' lock-to-start and lock-to-end check boxes, a surface group, a five-column grid and two
' create-chainage check boxes. The constructor creates every control, positions them and suspends
' layout until all are added. Only at the end does it wire change events, so edits after
' construction raise dataEditE and pick-button clicks raise buttonclick with the matching text
' box. The fid property exposes the identifier passed in at construction.
Imports System.Windows.Forms
Imports System.Collections.Generic
Imports System.Linq
Public Class clsEd2Tab60
    Implements IEditor2

    ''' <summary>
    ''' Backing store for the fid property. It is filled from classID in the constructor and can be
    ''' replaced through the property setter; no other member of the class reads it.
    ''' </summary>
    Dim _Fid As String
    ''' <summary>
    ''' Raised with no arguments whenever a wired input changes. A listener learns that something
    ''' was edited, not which control changed, so it must read the public controls itself.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Raised when a chainage pick button is clicked. It carries the text box paired with that
    ''' button, so one handler can serve both buttons and write its result into the right box.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Handles the start pick button's Click and forwards the start chainage text box through
    ''' buttonclick. The end button has its own handler with the end text box.
    ''' </summary>
    Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(Me.txtD060StartChainage_x1)
    End Sub
    ''' <summary>
    ''' Handles the end pick button's Click and forwards the end chainage text box, mirroring
    ''' buttonStartclicked.
    ''' </summary>
    Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(Me.txtD060EndChainage_x2)
    End Sub

    ''' <summary>
    ''' Shared target for every wired TextChanged, CheckedChanged and SelectedIndexChanged event.
    ''' The parameterless signature is accepted by AddHandler through Visual Basic's relaxed
    ''' delegate conversion, so the sender and event arguments are dropped before dataEditE is
    ''' raised.
    ''' </summary>
    Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub


    ''' <summary>
    ''' Fills the given panel with this editor's controls. The name Panel1 here is the parameter, so
    ''' every Panel1 reference in this constructor acts on the caller's panel, which keeps ownership
    ''' of the controls added to it. The identifier is stored first, then the controls are created,
    ''' laid out and finally wired to events.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Windows.Forms.Panel, classID As String)

        ' Stored before any control exists, so fid already returns classID even if a later step in
        ' the constructor throws.
        _Fid = classID

#Region "loading controls"
        ' Every control must be instantiated before the panel, group box and grid steps below
        ' refer to them. Adding or configuring a control that is still Nothing would fail.
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label009_x5 = New System.Windows.Forms.Label()
        Me.cbo060Surface_x5 = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.chk058End = New System.Windows.Forms.CheckBox()
        Me.chk058Start = New System.Windows.Forms.CheckBox()
        Me.flex060 = New System.Windows.Forms.DataGridView()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtD060StartChainage_x1 = New System.Windows.Forms.TextBox()
        Me.cmd060StartChainage_x1 = New System.Windows.Forms.Button()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.txtD060EndChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd060EndChainage_x2 = New System.Windows.Forms.Button()
        Me.chk057CreateChainageatStart_x5 = New System.Windows.Forms.CheckBox()
        Me.chk057CreateChainageatEnd_x6 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        ' These five objects are grid columns, not controls. They only become visible once added
        ' to flex060 through Columns.AddRange.
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.PIck = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ' Layout is suspended on the panel and group box, and the grid is put into initialization,
        ' so the many property changes below do not trigger a layout pass each. The matching
        ' ResumeLayout and EndInit calls come after all properties are set.
        Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        CType(Me.flex060, System.ComponentModel.ISupportInitialize).BeginInit()
#End Region
#Region "AutoScroll_Panel1"

        ' AutoScroll lets the panel show scroll bars when its children extend past its client
        ' area. Here the lowest controls end at y 267, inside the panel's height of 321, so no
        ' vertical scroll bar is needed at this size.
        Panel1.AutoScroll = True
        Panel1.BackColor = System.Drawing.SystemColors.Control
        ' GroupBox1 is added to the panel directly. Label009_x5, cbo060Surface_x5 and Label2 are
        ' added to the group box instead, so their Location values are measured from the group
        ' box, not from the panel.
        Panel1.Controls.Add(Me.GroupBox1)
        Panel1.Controls.Add(Me.Label3)
        Panel1.Controls.Add(Me.CheckBox1)
        Panel1.Controls.Add(Me.chk058End)
        Panel1.Controls.Add(Me.chk058Start)
        Panel1.Controls.Add(Me.flex060)
        Panel1.Controls.Add(Me.Label21)
        Panel1.Controls.Add(Me.txtD060StartChainage_x1)
        Panel1.Controls.Add(Me.cmd060StartChainage_x1)
        Panel1.Controls.Add(Me.Label22)
        Panel1.Controls.Add(Me.txtD060EndChainage_x2)
        Panel1.Controls.Add(Me.cmd060EndChainage_x2)
        Panel1.Controls.Add(Me.chk057CreateChainageatStart_x5)
        Panel1.Controls.Add(Me.chk057CreateChainageatEnd_x6)
        ' The panel's font is set after its children are added, so children that do not set their
        ' own Font inherit Tahoma from here. Most children also set Tahoma explicitly, while
        ' GroupBox1 sets Microsoft Sans Serif, which its surface combo box then inherits.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' Location, Size, Name and TabIndex of the caller's panel are overwritten here. Any
        ' placement the caller set before passing the panel in is replaced.
        Panel1.Location = New System.Drawing.Point(59, 197)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        ' With a width of 456 and Padding of 5, the widest children fit. For example, GroupBox1
        ' and flex060 both span x 6 to 441.
        Panel1.Size = New System.Drawing.Size(456, 321)
        Panel1.TabIndex = 4
#End Region
#Region "components_GROUPBOX_HEIGHT_OPTION"
        'GroupBox1
        Me.GroupBox1.Controls.Add(Me.Label009_x5)
        Me.GroupBox1.Controls.Add(Me.cbo060Surface_x5)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' Vertical stacking in the panel works as follows: GroupBox1 spans y 87 to 162, flex060
        ' spans 168 to 237, and the create-chainage check boxes span 243 to 267. Changing one
        ' height means moving the controls below it.
        Me.GroupBox1.Location = New System.Drawing.Point(6, 87)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(435, 75)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Height Options"
        'Label009_x5
        Me.Label009_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label009_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label009_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label009_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label009_x5.Location = New System.Drawing.Point(7, 21)
        Me.Label009_x5.Name = "Label009_x5"
        Me.Label009_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label009_x5.Size = New System.Drawing.Size(152, 19)
        Me.Label009_x5.TabIndex = 28
        Me.Label009_x5.Text = "Surface"
        'cbo060Surface_x5
        Me.cbo060Surface_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo060Surface_x5.DropDownWidth = 290
        Me.cbo060Surface_x5.Location = New System.Drawing.Point(165, 16)
        Me.cbo060Surface_x5.Name = "cbo060Surface_x5"
        Me.cbo060Surface_x5.Size = New System.Drawing.Size(264, 21)
        Me.cbo060Surface_x5.TabIndex = 27
        'Label2
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(7, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(152, 23)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "Raise/Lower"
        'Label3
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(13, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(152, 23)
        Me.Label3.TabIndex = 44
        Me.Label3.Text = "Remove Sections"
        'CheckBox1
        Me.CheckBox1.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.SystemColors.ControlText
        ' CheckBox1 and Label3 sit at panel level, not inside GroupBox1, even though GroupBox1 is
        ' placed just below them at y 87. CheckBox1 is never wired to dataEdit, so toggling it
        ' raises no event.
        Me.CheckBox1.Location = New System.Drawing.Point(171, 60)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox1.Size = New System.Drawing.Size(257, 24)
        Me.CheckBox1.TabIndex = 43
        Me.CheckBox1.Text = "(Hide Design and Omit from Volumes)"
        Me.CheckBox1.UseVisualStyleBackColor = False
        'chk058End
        Me.chk058End.BackColor = System.Drawing.SystemColors.Control
        Me.chk058End.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk058End.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk058End.ForeColor = System.Drawing.SystemColors.ControlText
        ' The lock check boxes sit to the right of the pick buttons, which end at x 263. The start
        ' lock is at y 7 and the end lock at y 32, lining up with the start and end chainage rows.
        Me.chk058End.Location = New System.Drawing.Point(269, 32)
        Me.chk058End.Name = "chk058End"
        Me.chk058End.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk058End.Size = New System.Drawing.Size(97, 24)
        Me.chk058End.TabIndex = 40
        Me.chk058End.Text = "Lock to End"
        Me.chk058End.UseVisualStyleBackColor = False
        'chk058Start
        Me.chk058Start.BackColor = System.Drawing.SystemColors.Control
        Me.chk058Start.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk058Start.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk058Start.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk058Start.Location = New System.Drawing.Point(270, 7)
        Me.chk058Start.Name = "chk058Start"
        Me.chk058Start.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk058Start.Size = New System.Drawing.Size(97, 24)
        Me.chk058Start.TabIndex = 39
        Me.chk058Start.Text = "Lock to Start"
        Me.chk058Start.UseVisualStyleBackColor = False
        'flex060
        Me.flex060.AllowDrop = True
        Me.flex060.AllowUserToDeleteRows = False
        Me.flex060.AllowUserToResizeRows = False
        Me.flex060.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' Column order is fixed by this array: read-only text, Code combo, Adjust Offset combo, a
        ' button column, then Offset Identification. Code that addresses cells by index depends on
        ' this order.
        Me.flex060.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column2, Me.Column1, Me.Column4, Me.PIck, Me.Column5})
        ' EditOnEnter puts a cell into edit mode as soon as it gets focus, so a combo box cell
        ' opens for editing on the first click instead of needing a second one.
        Me.flex060.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flex060.Location = New System.Drawing.Point(6, 168)
        Me.flex060.Name = "flex060"
        Me.flex060.RowHeadersVisible = False
        Me.flex060.Size = New System.Drawing.Size(435, 69)
        Me.flex060.TabIndex = 26
        'Label21
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(13, 12)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(152, 23)
        Me.Label21.TabIndex = 20
        ' The label text is the result of zdat.variableItems.returnString, called with a number
        ' and a string, not a literal set here. The shown code does not decide which wording
        ' appears.
        Me.Label21.Text = zdat.variableItems.returnString(85, "Start Chainage")
        'txtD060StartChainage_x1
        Me.txtD060StartChainage_x1.AcceptsReturn = True
        Me.txtD060StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtD060StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD060StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD060StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD060StartChainage_x1.Location = New System.Drawing.Point(171, 8)
        ' A MaxLength of 0 means the text box applies no fixed length limit of its own.
        Me.txtD060StartChainage_x1.MaxLength = 0
        Me.txtD060StartChainage_x1.Name = "txtD060StartChainage_x1"
        Me.txtD060StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD060StartChainage_x1.Size = New System.Drawing.Size(65, 21)
        Me.txtD060StartChainage_x1.TabIndex = 0
        ' The initial text is assigned before the TextChanged handler is attached near the end of
        ' the constructor. Setting it therefore does not raise dataEditE; only later changes do.
        Me.txtD060StartChainage_x1.Text = "|||Y"
        'cmd060StartChainage_x1
        Me.cmd060StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        Me.cmd060StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd060StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd060StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd060StartChainage_x1.Location = New System.Drawing.Point(242, 8)
        Me.cmd060StartChainage_x1.Name = "cmd060StartChainage_x1"
        Me.cmd060StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd060StartChainage_x1.Size = New System.Drawing.Size(21, 21)
        Me.cmd060StartChainage_x1.TabIndex = 1
        ' The Tag holds two values separated by a pipe. Nothing in this class reads the Tag; the
        ' button image is set from resources further down.
        Me.cmd060StartChainage_x1.Tag = "pointer.bmp|txtD001StartChainage_x1"
        Me.cmd060StartChainage_x1.UseVisualStyleBackColor = False
        'Label22
        Me.Label22.BackColor = System.Drawing.SystemColors.Control
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(13, 36)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(152, 23)
        Me.Label22.TabIndex = 25
        ' The end chainage label gets its text the same way as the start label, through
        ' returnString with a different number.
        Me.Label22.Text = zdat.variableItems.returnString(97, "End Chainage")
        'txtD060EndChainage_x2
        Me.txtD060EndChainage_x2.AcceptsReturn = True
        Me.txtD060EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD060EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD060EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD060EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD060EndChainage_x2.Location = New System.Drawing.Point(171, 33)
        Me.txtD060EndChainage_x2.MaxLength = 0
        Me.txtD060EndChainage_x2.Name = "txtD060EndChainage_x2"
        Me.txtD060EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD060EndChainage_x2.Size = New System.Drawing.Size(65, 21)
        Me.txtD060EndChainage_x2.TabIndex = 2
        ' As with the start box, this text is set before any handler is attached, so it raises no
        ' event.
        Me.txtD060EndChainage_x2.Text = "|||Y"
        'cmd060EndChainage_x2
        Me.cmd060EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd060EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd060EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd060EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd060EndChainage_x2.Location = New System.Drawing.Point(242, 33)
        Me.cmd060EndChainage_x2.Name = "cmd060EndChainage_x2"
        Me.cmd060EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd060EndChainage_x2.Size = New System.Drawing.Size(21, 21)
        Me.cmd060EndChainage_x2.TabIndex = 3
        Me.cmd060EndChainage_x2.Tag = "pointer.bmp|txtD001EndChainage_x2"
        Me.cmd060EndChainage_x2.UseVisualStyleBackColor = False
        'chk057CreateChainageatStart_x5
        Me.chk057CreateChainageatStart_x5.BackColor = System.Drawing.SystemColors.Control
        Me.chk057CreateChainageatStart_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk057CreateChainageatStart_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk057CreateChainageatStart_x5.ForeColor = System.Drawing.SystemColors.ControlText
        ' The create-chainage check boxes sit below the grid, at the left edge and at x 289. Since
        ' 289 plus 152 equals 441, the right box's edge lines up with the grid's right edge.
        Me.chk057CreateChainageatStart_x5.Location = New System.Drawing.Point(6, 243)
        Me.chk057CreateChainageatStart_x5.Name = "chk057CreateChainageatStart_x5"
        Me.chk057CreateChainageatStart_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk057CreateChainageatStart_x5.Size = New System.Drawing.Size(152, 24)
        Me.chk057CreateChainageatStart_x5.TabIndex = 6
        Me.chk057CreateChainageatStart_x5.Text = "Create Chainage at Start"
        Me.chk057CreateChainageatStart_x5.UseVisualStyleBackColor = False
        'chk057CreateChainageatEnd_x6
        Me.chk057CreateChainageatEnd_x6.BackColor = System.Drawing.SystemColors.Control
        Me.chk057CreateChainageatEnd_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk057CreateChainageatEnd_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk057CreateChainageatEnd_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk057CreateChainageatEnd_x6.Location = New System.Drawing.Point(289, 243)
        Me.chk057CreateChainageatEnd_x6.Name = "chk057CreateChainageatEnd_x6"
        Me.chk057CreateChainageatEnd_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk057CreateChainageatEnd_x6.Size = New System.Drawing.Size(152, 24)
        Me.chk057CreateChainageatEnd_x6.TabIndex = 7
        Me.chk057CreateChainageatEnd_x6.Text = "Create Chainage at End"
        Me.chk057CreateChainageatEnd_x6.UseVisualStyleBackColor = False

        'Column 2
        Me.Column2.HeaderText = ""
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Column2.Width = 85
        'Column1
        Me.Column1.HeaderText = "Code"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 60
        'Column4
        Me.Column4.HeaderText = "Adjust Offset"
        Me.Column4.Name = "Column4"
        Me.Column4.Width = 80
        'PIck
        Me.PIck.HeaderText = ""
        Me.PIck.Name = "PIck"
        Me.PIck.Width = 20
        'Column5
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column5.HeaderText = "Offset Identification"
        Me.Column5.Name = "Column5"

        ' Centering the pointer image in a 21 by 21 button keeps it from tiling, which is the
        ' default BackgroundImageLayout.
        Me.cmd060StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd060StartChainage_x1.BackgroundImage = My.Resources.pointer
        Me.cmd060EndChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd060EndChainage_x2.BackgroundImage = My.Resources.pointer

#End Region
#Region "ComponentFinalising"

        ' Layout resumes without an immediate pass, then PerformLayout applies all the queued
        ' changes at once. The grid's EndInit ends the initialization started with BeginInit.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.flex060, System.ComponentModel.ISupportInitialize).EndInit()
#End Region
#Region "OTM"

        ' Handlers are attached last so that none of the property assignments above raise
        ' dataEditE or buttonclick during construction. Both chainage text boxes report every
        ' keystroke, since TextChanged fires on each change to Text.
        AddHandler txtD060StartChainage_x1.TextChanged, AddressOf dataEdit
        ' Each pick button is wired to its own handler, so buttonclick carries the text box next
        ' to the button that was clicked.
        AddHandler cmd060StartChainage_x1.Click, AddressOf buttonStartclicked
        AddHandler txtD060EndChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler cmd060EndChainage_x2.Click, AddressOf buttonEndclicked

        ' The two create-chainage check boxes, the surface combo box and both lock check boxes all
        ' go through dataEdit as well. CheckBox1 and the grid are left out, so changes to them
        ' raise no event.
        AddHandler chk057CreateChainageatStart_x5.CheckedChanged, AddressOf dataEdit
        AddHandler chk057CreateChainageatEnd_x6.CheckedChanged, AddressOf dataEdit
        AddHandler cbo060Surface_x5.SelectedIndexChanged, AddressOf dataEdit
        AddHandler chk058End.CheckedChanged, AddressOf dataEdit
        AddHandler chk058Start.CheckedChanged, AddressOf dataEdit

#End Region

    End Sub

    Private Sub flex53Drains_DataError(sender As Object, e As DataGridViewDataErrorEventArgs)

        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' The public fields let a host read and set the controls directly after construction. Because
    ''' the constructor works on its parameter of the same name, this Panel1 field is not assigned
    ''' there.
    ''' </summary>
    Public WithEvents Panel1 As Panel
    Public WithEvents Label21 As Label
    Public WithEvents txtD060StartChainage_x1 As TextBox
    Public WithEvents cmd060StartChainage_x1 As Button
    Public WithEvents Label22 As Label
    Public WithEvents txtD060EndChainage_x2 As TextBox
    Public WithEvents cmd060EndChainage_x2 As Button
    Public WithEvents chk057CreateChainageatStart_x5 As CheckBox
    Public WithEvents chk057CreateChainageatEnd_x6 As CheckBox
    Public WithEvents flex060 As DataGridView
    Public WithEvents Label009_x5 As Label
    Public WithEvents cbo060Surface_x5 As ComboBox
    Public WithEvents Label1 As Label
    Public WithEvents chk058End As CheckBox
    Public WithEvents chk058Start As CheckBox
    Public WithEvents Label2 As Label
    Public WithEvents TextBox1 As TextBox
    Public WithEvents Label3 As Label
    Public WithEvents CheckBox1 As CheckBox
    Public WithEvents GroupBox1 As GroupBox
    Public WithEvents Column2 As DataGridViewTextBoxColumn
    Public WithEvents Column1 As DataGridViewComboBoxColumn
    Public WithEvents Column4 As DataGridViewComboBoxColumn
    Public WithEvents PIck As DataGridViewButtonColumn
    Public WithEvents Column5 As DataGridViewTextBoxColumn

    ''' <summary>
    ''' Returns the default Double value of 0, since result is never assigned. It exists to satisfy
    ''' the IEditor2 member.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        Dim result As Double
        Return result
    End Function

    Public Sub fillcombos(data As String())
        Dim items As New List(Of String)
        items.AddRange(data)
    End Sub

    ''' <summary>
    ''' Exposes the identifier given as classID at construction. Setting it replaces the stored
    ''' value, and the getter returns whatever was last set.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property
End Class

' Builds one editor tab's controls at run time inside a panel handed in by the caller, and reports
' user activity through the events of IEditor2. The constructor creates every control, lays out
' the caller's panel and the grid, and only then attaches handlers, so nothing is raised while the
' controls are being set up. After that, each text change, check change, combo selection change
' and Delete click goes through dataEdit, which raises dataEditE. The two pointer buttons instead
' raise buttonclick with the matching chainage text box, so one subscriber can serve both. The
' class id passed to the constructor is kept in _Fid and read or replaced through fid.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports ardAssemblyOne

Public Class clsEd2Tab59
    Implements IEditor2

    ''' <summary>
    ''' Backing store for the fid property; first set from the constructor's classID.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' Raised by dataEdit whenever any field of the tab changes. It carries no arguments, so a
    ''' subscriber must read the controls itself.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Raised by the two pointer buttons. The text box argument tells the subscriber which chainage
    ''' field the click belongs to.
    ''' </summary>
    Public Event buttonclick(textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' Sends the start chainage text box, so a listener that fills the box it receives writes the
    ''' start value.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD008StartChainage_x2)
    End Sub

    ''' <summary>
    ''' Same as the start button, but sends the end chainage text box.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD008EndChainage_x3)
    End Sub

    ''' <summary>
    ''' The single place where dataEditE is raised. Every change handler wired in the constructor
    ''' routes through here.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' create the datagridview control
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(Panel1 As Panel, classID As String)
        ' Stored before any control is built, so fid is valid even if a later line throws.
        _Fid = classID

        Me.cbo058SelectBy = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cbo060Surface_x5 = New System.Windows.Forms.ComboBox()
        Me.cmd058Delete = New System.Windows.Forms.Button()
        Me.chk058End = New System.Windows.Forms.CheckBox()
        Me.chk058Start = New System.Windows.Forms.CheckBox()
        Me.flex059 = New System.Windows.Forms.DataGridView()
        Me.txtD008StartChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd008StartChainage_x2 = New System.Windows.Forms.Button()
        Me.txtD008EndChainage_x3 = New System.Windows.Forms.TextBox()
        Me.cmd008EndChainage_x3 = New System.Windows.Forms.Button()
        Me.chk008CreateChainageatStart_x7 = New System.Windows.Forms.CheckBox()
        Me.chk008CreateChainageatEnd_x8 = New System.Windows.Forms.CheckBox()
        Me.Label008_x2 = New System.Windows.Forms.Label()
        Me.Label008_x3 = New System.Windows.Forms.Label()
        Me.Label009_x5 = New System.Windows.Forms.Label()
        Me.Column1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        ' Inside this constructor, Panel1 is the parameter, which hides the field of the same
        ' name. Every call here therefore acts on the caller's panel. SuspendLayout batches the
        ' many Controls.Add and bounds changes into one layout pass.
        Panel1.SuspendLayout()
        ' BeginInit defers the grid's own initialisation until its columns and properties are all
        ' set; it is paired with EndInit after layout resumes.
        CType(Me.flex059, System.ComponentModel.ISupportInitialize).BeginInit()
        '
        'Panel1
        '
        Panel1.Controls.Add(Me.cbo058SelectBy)
        Panel1.Controls.Add(Me.Label2)
        Panel1.Controls.Add(Me.cbo060Surface_x5)
        Panel1.Controls.Add(Me.cmd058Delete)
        Panel1.Controls.Add(Me.chk058End)
        Panel1.Controls.Add(Me.chk058Start)
        Panel1.Controls.Add(Me.flex059)
        Panel1.Controls.Add(Me.txtD008StartChainage_x2)
        Panel1.Controls.Add(Me.cmd008StartChainage_x2)
        Panel1.Controls.Add(Me.txtD008EndChainage_x3)
        Panel1.Controls.Add(Me.cmd008EndChainage_x3)
        Panel1.Controls.Add(Me.chk008CreateChainageatStart_x7)
        Panel1.Controls.Add(Me.chk008CreateChainageatEnd_x8)
        Panel1.Controls.Add(Me.Label008_x2)
        Panel1.Controls.Add(Me.Label008_x3)
        Panel1.Controls.Add(Me.Label009_x5)
        ' These lines reposition, resize and restyle the caller's panel itself, not just its
        ' contents. Whatever bounds the caller gave it become (131,144) and 526 by 334.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(131, 144)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(526, 334)
        Panel1.TabIndex = 2
        '
        'cbo058SelectBy
        '
        Me.cbo058SelectBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' With DropDownList the user can only pick one of these two entries. SelectedIndex stays
        ' at -1 until something sets it.
        Me.cbo058SelectBy.Items.AddRange(New Object() {"Nearest", "Furthest"})
        Me.cbo058SelectBy.Location = New System.Drawing.Point(116, 265)
        Me.cbo058SelectBy.Name = "cbo058SelectBy"
        Me.cbo058SelectBy.Size = New System.Drawing.Size(192, 21)
        Me.cbo058SelectBy.TabIndex = 39
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 268)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "Selection Method"
        '
        'cbo060Surface_x5
        '
        Me.cbo060Surface_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The list opens 290 pixels wide, wider than the 270 pixel box, so long surface names stay
        ' readable.
        Me.cbo060Surface_x5.DropDownWidth = 290
        Me.cbo060Surface_x5.Location = New System.Drawing.Point(112, 57)
        Me.cbo060Surface_x5.Name = "cbo060Surface_x5"
        Me.cbo060Surface_x5.Size = New System.Drawing.Size(270, 21)
        Me.cbo060Surface_x5.TabIndex = 36
        '
        'cmd058Delete
        '
        Me.cmd058Delete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd058Delete.Location = New System.Drawing.Point(446, 266)
        Me.cmd058Delete.Name = "cmd058Delete"
        Me.cmd058Delete.Size = New System.Drawing.Size(69, 21)
        Me.cmd058Delete.TabIndex = 31
        Me.cmd058Delete.Text = "Delete"
        Me.cmd058Delete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        ' Clicking Delete raises dataEditE through the handler below and does nothing else in this
        ' class.
        Me.cmd058Delete.UseVisualStyleBackColor = True
        '
        'chk058End
        '
        Me.chk058End.BackColor = System.Drawing.SystemColors.Control
        Me.chk058End.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk058End.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk058End.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk058End.Location = New System.Drawing.Point(210, 30)
        Me.chk058End.Name = "chk058End"
        Me.chk058End.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk058End.Size = New System.Drawing.Size(97, 24)
        Me.chk058End.TabIndex = 34
        Me.chk058End.Text = "Lock to End"
        Me.chk058End.UseVisualStyleBackColor = False
        '
        'chk058Start
        '
        Me.chk058Start.BackColor = System.Drawing.SystemColors.Control
        Me.chk058Start.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk058Start.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk058Start.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk058Start.Location = New System.Drawing.Point(210, 6)
        Me.chk058Start.Name = "chk058Start"
        Me.chk058Start.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk058Start.Size = New System.Drawing.Size(97, 24)
        Me.chk058Start.TabIndex = 33
        Me.chk058Start.Text = "Lock to Start"
        Me.chk058Start.UseVisualStyleBackColor = False
        '
        'flex059
        '
        Me.flex059.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' The order given here is the display order, so Column6, the button column, sits between
        ' Column4 and Column5. Code that indexes cells by position must follow this order, not the
        ' numbers in the names.
        Me.flex059.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column6, Me.Column5})
        ' EditOnEnter puts a cell into edit mode as soon as it gets focus, so combo cells open on
        ' the first click.
        Me.flex059.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.flex059.Location = New System.Drawing.Point(8, 84)
        Me.flex059.Name = "flex059"
        ' With row headers hidden, the full 507 pixel width is shared by the columns. This matters
        ' for the Fill column below.
        Me.flex059.RowHeadersVisible = False
        Me.flex059.Size = New System.Drawing.Size(507, 176)
        Me.flex059.TabIndex = 17
        '
        'txtD008StartChainage_x2
        '
        Me.txtD008StartChainage_x2.AcceptsReturn = True
        Me.txtD008StartChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD008StartChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD008StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD008StartChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD008StartChainage_x2.Location = New System.Drawing.Point(112, 8)
        ' A MaxLength of 0 removes the application-set limit on how much can be typed.
        Me.txtD008StartChainage_x2.MaxLength = 0
        Me.txtD008StartChainage_x2.Name = "txtD008StartChainage_x2"
        Me.txtD008StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD008StartChainage_x2.Size = New System.Drawing.Size(65, 21)
        Me.txtD008StartChainage_x2.TabIndex = 1
        '
        'cmd008StartChainage_x2
        '
        Me.cmd008StartChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd008StartChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd008StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd008StartChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd008StartChainage_x2.Location = New System.Drawing.Point(183, 8)
        Me.cmd008StartChainage_x2.Name = "cmd008StartChainage_x2"
        Me.cmd008StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd008StartChainage_x2.Size = New System.Drawing.Size(21, 21)
        Me.cmd008StartChainage_x2.TabIndex = 8
        Me.cmd008StartChainage_x2.UseVisualStyleBackColor = False
        '
        'txtD008EndChainage_x3
        '
        Me.txtD008EndChainage_x3.AcceptsReturn = True
        Me.txtD008EndChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD008EndChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD008EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD008EndChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD008EndChainage_x3.Location = New System.Drawing.Point(112, 32)
        Me.txtD008EndChainage_x3.MaxLength = 0
        Me.txtD008EndChainage_x3.Name = "txtD008EndChainage_x3"
        Me.txtD008EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD008EndChainage_x3.Size = New System.Drawing.Size(65, 21)
        Me.txtD008EndChainage_x3.TabIndex = 2
        '
        'cmd008EndChainage_x3
        '
        Me.cmd008EndChainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd008EndChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd008EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd008EndChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd008EndChainage_x3.Location = New System.Drawing.Point(183, 32)
        Me.cmd008EndChainage_x3.Name = "cmd008EndChainage_x3"
        Me.cmd008EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd008EndChainage_x3.Size = New System.Drawing.Size(21, 21)
        Me.cmd008EndChainage_x3.TabIndex = 9
        Me.cmd008EndChainage_x3.UseVisualStyleBackColor = False
        '
        'chk008CreateChainageatStart_x7
        '
        Me.chk008CreateChainageatStart_x7.BackColor = System.Drawing.SystemColors.Control
        Me.chk008CreateChainageatStart_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk008CreateChainageatStart_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk008CreateChainageatStart_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk008CreateChainageatStart_x7.Location = New System.Drawing.Point(8, 291)
        Me.chk008CreateChainageatStart_x7.Name = "chk008CreateChainageatStart_x7"
        Me.chk008CreateChainageatStart_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk008CreateChainageatStart_x7.Size = New System.Drawing.Size(152, 24)
        Me.chk008CreateChainageatStart_x7.TabIndex = 6
        Me.chk008CreateChainageatStart_x7.Text = "Create Chainage at Start"
        Me.chk008CreateChainageatStart_x7.UseVisualStyleBackColor = False
        '
        'chk008CreateChainageatEnd_x8
        '
        Me.chk008CreateChainageatEnd_x8.BackColor = System.Drawing.SystemColors.Control
        Me.chk008CreateChainageatEnd_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk008CreateChainageatEnd_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk008CreateChainageatEnd_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk008CreateChainageatEnd_x8.Location = New System.Drawing.Point(363, 293)
        Me.chk008CreateChainageatEnd_x8.Name = "chk008CreateChainageatEnd_x8"
        Me.chk008CreateChainageatEnd_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk008CreateChainageatEnd_x8.Size = New System.Drawing.Size(152, 24)
        Me.chk008CreateChainageatEnd_x8.TabIndex = 7
        Me.chk008CreateChainageatEnd_x8.Text = "Create Chainage at End"
        Me.chk008CreateChainageatEnd_x8.UseVisualStyleBackColor = False
        '
        'Label008_x2
        '
        Me.Label008_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label008_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label008_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label008_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label008_x2.Location = New System.Drawing.Point(8, 11)
        Me.Label008_x2.Name = "Label008_x2"
        Me.Label008_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label008_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label008_x2.TabIndex = 12
        ' Unlike the other labels, this caption comes from returnString at run time rather than a
        ' fixed literal. It can therefore differ from the designer text.
        Me.Label008_x2.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        '
        'Label008_x3
        '
        Me.Label008_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label008_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label008_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label008_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label008_x3.Location = New System.Drawing.Point(8, 35)
        Me.Label008_x3.Name = "Label008_x3"
        Me.Label008_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label008_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label008_x3.TabIndex = 16
        ' Read the same way as the start caption, using its own argument pair.
        Me.Label008_x3.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        '
        'Label009_x5
        '
        Me.Label009_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label009_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label009_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label009_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label009_x5.Location = New System.Drawing.Point(8, 59)
        Me.Label009_x5.Name = "Label009_x5"
        Me.Label009_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label009_x5.Size = New System.Drawing.Size(104, 19)
        Me.Label009_x5.TabIndex = 37
        Me.Label009_x5.Text = "Default Surface"
        '
        'Column1
        '
        Me.Column1.HeaderText = "Code"
        Me.Column1.Name = "Column1"
        Me.Column1.Width = 75
        '
        'Column2
        '
        Me.Column2.DropDownWidth = 300
        Me.Column2.HeaderText = "Surface Override"
        Me.Column2.Name = "Column2"
        ' No items are added to this column here, so its choices must be supplied elsewhere before
        ' a cell value can match the list.
        Me.Column2.ToolTipText = "Leave blank to use the Default Surface"
        Me.Column2.Width = 180
        '
        'Column3
        '
        Me.Column3.HeaderText = "Height Adjust"
        Me.Column3.Name = "Column3"
        Me.Column3.Width = 50
        '
        'Column4
        '
        Me.Column4.DropDownWidth = 150
        Me.Column4.HeaderText = "Adjust Offset"
        ' The empty first entry lets a row hold a blank choice. That keeps a cleared cell a valid
        ' list value rather than one that raises DataError.
        Me.Column4.Items.AddRange(New Object() {"", "From Object", "From Layer", "From Alignment"})
        Me.Column4.Name = "Column4"
        Me.Column4.ToolTipText = "The Code offset can be set to an object, a drawing layer or an alignment"
        Me.Column4.Width = 80
        '
        'Column6
        '
        Me.Column6.HeaderText = ""
        Me.Column6.Name = "Column6"
        ' A 20 pixel header-less button column. This class attaches no handler for clicks on its
        ' cells.
        Me.Column6.Width = 20
        '
        'Column5
        '
        Me.Column5.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.Column5.HeaderText = "Object Identification"
        Me.Column5.Name = "Column5"
        ' ResumeLayout(False) ends the batch without an immediate layout, and PerformLayout then
        ' runs a single pass over all the new bounds.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        CType(Me.flex059, System.ComponentModel.ISupportInitialize).EndInit()

        ' Handlers are attached only after every property is set. None of the setup above can
        ' raise dataEditE or buttonclick, and a subscriber sees only user-driven changes.
        AddHandler txtD008StartChainage_x2.TextChanged, Sub() dataEdit()
        ' Lambdas that ignore the sender and args. Each event source is tied to one action, and
        ' the only difference between the two buttons is which method they call.
        AddHandler cmd008StartChainage_x2.Click, Sub() buttonStartclicked()
        AddHandler txtD008EndChainage_x3.TextChanged, Sub() dataEdit()
        AddHandler cmd008EndChainage_x3.Click, Sub() buttonEndclicked()
        AddHandler chk008CreateChainageatStart_x7.CheckedChanged, Sub() dataEdit()
        AddHandler chk008CreateChainageatEnd_x8.CheckedChanged, Sub() dataEdit()
        AddHandler chk058End.CheckedChanged, Sub() dataEdit()
        AddHandler chk058Start.CheckedChanged, Sub() dataEdit()
        ' Delete is wired the same way as a field change, so a listener cannot tell a Delete click
        ' from any other edit by the event alone.
        AddHandler cmd058Delete.Click, Sub() dataEdit()
        ' A programmatic change to SelectedIndex on either combo also raises dataEditE, since
        ' these handlers do not tell code changes from user changes.
        AddHandler cbo060Surface_x5.SelectedIndexChanged, Sub() dataEdit()
        AddHandler cbo058SelectBy.SelectedIndexChanged, Sub() dataEdit()

        ' The button has no text. A centred image from the project's resources marks it as the
        ' point-picking control.
        Me.cmd008StartChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd008StartChainage_x2.BackgroundImage = My.Resources.Resources.pointer

        Me.cmd008EndChainage_x3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd008EndChainage_x3.BackgroundImage = My.Resources.Resources.pointer

    End Sub
    ''' <summary>
    ''' Attached through the Handles clause, which works because flex059 is a WithEvents field
    ''' assigned in the constructor. Setting ThrowException to False stops the grid from throwing or
    ''' showing its default error dialog. An example is a combo cell whose value is not among its
    ''' items.
    ''' </summary>
    Private Sub flex53Drains_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles flex059.DataError
        e.ThrowException = False
    End Sub


    ''' <summary>
    ''' Not assigned in the code shown. The constructor's parameter of the same name is the panel
    ''' that actually holds the controls.
    ''' </summary>
    Public WithEvents Panel1 As Panel
    ''' <summary>
    ''' The grid's DataError handler relies on this field being WithEvents.
    ''' </summary>
    Public WithEvents flex059 As DataGridView
    Public WithEvents Label008_x2 As Label
    ''' <summary>
    ''' Public so callers can read and write the chainage directly. buttonclick also hands this same
    ''' instance out.
    ''' </summary>
    Public WithEvents txtD008StartChainage_x2 As TextBox
    Public WithEvents cmd008StartChainage_x2 As Button
    Public WithEvents Label008_x3 As Label
    Public WithEvents txtD008EndChainage_x3 As TextBox
    Public WithEvents cmd008EndChainage_x3 As Button
    Public WithEvents chk008CreateChainageatStart_x7 As CheckBox
    Public WithEvents chk008CreateChainageatEnd_x8 As CheckBox
    Public WithEvents chk058End As CheckBox
    Public WithEvents chk058Start As CheckBox
    Public WithEvents cmd058Delete As Button
    Public WithEvents cbo060Surface_x5 As ComboBox
    Public WithEvents Label009_x5 As Label
    Public WithEvents cbo058SelectBy As ComboBox
    Public WithEvents Label2 As Label
    Public WithEvents Column1 As DataGridViewComboBoxColumn
    Public WithEvents Column2 As DataGridViewComboBoxColumn
    Public WithEvents Column3 As DataGridViewTextBoxColumn
    Public WithEvents Column4 As DataGridViewComboBoxColumn
    Public WithEvents Column6 As DataGridViewButtonColumn
    Public WithEvents Column5 As DataGridViewTextBoxColumn

    ''' <summary>
    ''' The local is never assigned, so every call returns the Double default of 0.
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
    ''' Reads and replaces the id first given to the constructor. Setting it raises no event.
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

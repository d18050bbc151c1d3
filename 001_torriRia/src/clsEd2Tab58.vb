' Builds a set of WinForms editing controls inside a panel supplied by the caller, and reports
' user actions outward through events instead of acting on them. The constructor creates each
' control, places it in that panel and wires its events. Most value changes pass through dataEdit
' to raise dataEditE. The two pick buttons raise buttonclick with the matching chainage text box.
' Clicks in the flex059 grid raise getDWGData or getalignment so that a listener can fill that
' row's identification column. The eventediting field is state shared between the grid's click
' runs, and Option Compare Text makes every string = test below case-insensitive, so a cell
' holding "layer" matches "Layer".
Option Compare Text

Imports System.ComponentModel
Imports System.Linq
Imports System.Windows.Forms

''' <summary>
''' Implementing IEditor2 lets a caller that holds this object only as an IEditor2 read or set fid,
''' trigger either pick button and listen for buttonclick and dataEditE.
''' </summary>
Public Class clsEd2Tab58
    Implements torriRia.IEditor2

    ''' <summary>
    ''' Wired through the Handles clause, because flex059 is a WithEvents field that the constructor
    ''' assigns.
    ''' </summary>
    Private Sub flex059_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles flex059.DataError
        ' Stops the grid throwing when a cell value cannot be formatted or parsed, for example a
        ' combo cell holding text that is not in its item list; the bad value stays in the cell
        ' and no error is shown.
        e.ThrowException = False
    End Sub

    ''' <summary>
    ''' Carries the chainage TextBox that belongs to the pick button that was pressed, so a listener
    ''' knows which box to fill; writing into that box fires its TextChanged, which then raises
    ''' dataEditE through dataEdit.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Carries no details, so a listener must read the controls again to learn what changed.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE

    ''' <summary>
    ''' Reached from cmd058StartChainage_x2.Click and also through IEditor2, so a caller can start a
    ''' start-chainage pick without the button being clicked.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD058StartChainage_x2)
    End Sub
    ''' <summary>
    ''' The end-chainage counterpart, which passes txtD058EndChainage_x3 instead.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD058EndChainage_x3)
    End Sub

    ''' <summary>
    ''' Holds the classID given to the constructor until the fid property overwrites it.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' Attached by AddHandler to SelectedIndexChanged, TextChanged and CheckedChanged, whose
    ''' handlers expect sender and e; Visual Basic relaxed delegate conversion lets this
    ''' parameterless Sub handle them by dropping both arguments.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' Flips the start box's Enabled state instead of copying chk058Start.Checked, so the two stay
    ''' opposite only while each CheckedChanged is handled once from a matching start. Starting
    ''' enabled and unchecked, checking the box disables the text box and unchecking enables it
    ''' again.
    ''' </summary>
    Public Sub disablestart()
        ' Setting Checked from code also fires CheckedChanged, so that flips Enabled too.
        txtD058StartChainage_x2.Enabled = Not txtD058StartChainage_x2.Enabled
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' Does the same for the end box, driven by chk058End, and also raises dataEditE because the
    ''' lock state is part of the edited data.
    ''' </summary>
    Public Sub disableend()
        txtD058EndChainage_x3.Enabled = Not txtD058EndChainage_x3.Enabled
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' Inside this body, Panel1 is the parameter, which hides the field of the same name; the
    ''' constructor never assigns the field, so callers keep their own reference to the panel that
    ''' shows these controls.
    ''' </summary>
    Public Sub New(Panel1 As Panel, classID As String)
        _Fid = classID
        Me.cmdHighLight = New System.Windows.Forms.Button()
        Me.cmdSpare2 = New System.Windows.Forms.Button()
        Me.cmdSpare1 = New System.Windows.Forms.Button()
        Me.cmdZoomEntity = New System.Windows.Forms.Button()
        Me.cbo058WidenMethod_x4 = New System.Windows.Forms.ComboBox()
        Me.Label058_x4 = New System.Windows.Forms.Label()
        Me.chkAutoZoom = New System.Windows.Forms.CheckBox()
        Me.flex059 = New System.Windows.Forms.DataGridView()
        Me.Label058_x1 = New System.Windows.Forms.Label()
        Me.chk058CreateChainageatStart_x6 = New System.Windows.Forms.CheckBox()
        Me.cmd058EndChainage_x3 = New System.Windows.Forms.Button()
        Me.chk058CreateChainageatEnd_x7 = New System.Windows.Forms.CheckBox()
        Me.txtD058EndChainage_x3 = New System.Windows.Forms.TextBox()
        Me.cbo058InsideCode_x9 = New System.Windows.Forms.ComboBox()
        Me.chk058End = New System.Windows.Forms.CheckBox()
        Me.cmd058Delete = New System.Windows.Forms.Button()
        Me.Label058_x3 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmd058StartChainage_x2 = New System.Windows.Forms.Button()
        Me.cbo058SelectBy = New System.Windows.Forms.ComboBox()
        Me.txtD058StartChainage_x2 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chk058Start = New System.Windows.Forms.CheckBox()
        Me.Label058_x2 = New System.Windows.Forms.Label()
        Me.cbo058Code_x1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        ' These five grid columns are created here and added in a fixed order at the grid setup
        ' below; that order sets the cell indices 0 to 4 that later code uses.
        Me.Column4 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colGetEntity = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colEdit = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        ' SuspendLayout and BeginInit hold layout and grid initialisation while many properties
        ' are set; ResumeLayout, PerformLayout and EndInit near the end release them, so each
        ' Begin must keep its matching End.
        Panel1.SuspendLayout()
        CType(Me.flex059, ISupportInitialize).BeginInit()
        Panel1.Controls.Add(Me.cmdHighLight)
        Panel1.Controls.Add(Me.cmdSpare2)
        Panel1.Controls.Add(Me.cmdSpare1)
        Panel1.Controls.Add(Me.cmdZoomEntity)
        Panel1.Controls.Add(Me.cbo058WidenMethod_x4)
        Panel1.Controls.Add(Me.Label058_x4)
        Panel1.Controls.Add(Me.chkAutoZoom)
        Panel1.Controls.Add(Me.flex059)
        Panel1.Controls.Add(Me.Label058_x1)
        Panel1.Controls.Add(Me.chk058CreateChainageatStart_x6)
        Panel1.Controls.Add(Me.cmd058EndChainage_x3)
        Panel1.Controls.Add(Me.chk058CreateChainageatEnd_x7)
        Panel1.Controls.Add(Me.txtD058EndChainage_x3)
        Panel1.Controls.Add(Me.cbo058InsideCode_x9)
        Panel1.Controls.Add(Me.chk058End)
        Panel1.Controls.Add(Me.cmd058Delete)
        Panel1.Controls.Add(Me.Label058_x3)
        Panel1.Controls.Add(Me.Label14)
        Panel1.Controls.Add(Me.cmd058StartChainage_x2)
        Panel1.Controls.Add(Me.cbo058SelectBy)
        Panel1.Controls.Add(Me.txtD058StartChainage_x2)
        Panel1.Controls.Add(Me.Label2)
        Panel1.Controls.Add(Me.chk058Start)
        Panel1.Controls.Add(Me.Label058_x2)
        Panel1.Controls.Add(Me.cbo058Code_x1)
        Panel1.Controls.Add(Me.Label1)
        ' These settings replace the font, position, size and name the caller gave the panel.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(118, 44)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 408)
        Panel1.TabIndex = 2
        'cmdHighLight
        Me.cmdHighLight.Location = New System.Drawing.Point(393, 354)
        Me.cmdHighLight.Name = "cmdHighLight"
        Me.cmdHighLight.Size = New System.Drawing.Size(21, 21)
        Me.cmdHighLight.TabIndex = 61
        Me.cmdHighLight.UseVisualStyleBackColor = True
        'cmdSpare2
        Me.cmdSpare2.Location = New System.Drawing.Point(435, 354)
        Me.cmdSpare2.Name = "cmdSpare2"
        Me.cmdSpare2.Size = New System.Drawing.Size(21, 21)
        Me.cmdSpare2.TabIndex = 60
        Me.cmdSpare2.UseVisualStyleBackColor = True
        'cmdSpare1
        Me.cmdSpare1.Location = New System.Drawing.Point(414, 354)
        Me.cmdSpare1.Name = "cmdSpare1"
        Me.cmdSpare1.Size = New System.Drawing.Size(21, 21)
        Me.cmdSpare1.TabIndex = 59
        Me.cmdSpare1.UseVisualStyleBackColor = True
        'cmdZoomEntity
        Me.cmdZoomEntity.Location = New System.Drawing.Point(372, 354)
        Me.cmdZoomEntity.Name = "cmdZoomEntity"
        Me.cmdZoomEntity.Size = New System.Drawing.Size(21, 21)
        Me.cmdZoomEntity.TabIndex = 57
        Me.cmdZoomEntity.UseVisualStyleBackColor = True
        'cbo058WidenMethod_x4
        Me.cbo058WidenMethod_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo058WidenMethod_x4.Location = New System.Drawing.Point(166, 111)
        Me.cbo058WidenMethod_x4.Name = "cbo058WidenMethod_x4"
        Me.cbo058WidenMethod_x4.Size = New System.Drawing.Size(216, 21)
        Me.cbo058WidenMethod_x4.TabIndex = 3
        'Label058_x4
        Me.Label058_x4.AutoSize = True
        Me.Label058_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label058_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label058_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label058_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label058_x4.Location = New System.Drawing.Point(6, 111)
        Me.Label058_x4.Name = "Label058_x4"
        Me.Label058_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label058_x4.Size = New System.Drawing.Size(76, 13)
        Me.Label058_x4.TabIndex = 19
        Me.Label058_x4.Text = "Widen Method"
        'chkAutoZoom
        Me.chkAutoZoom.AutoSize = True
        Me.chkAutoZoom.Location = New System.Drawing.Point(10, 356)
        Me.chkAutoZoom.Name = "chkAutoZoom"
        Me.chkAutoZoom.Size = New System.Drawing.Size(78, 17)
        Me.chkAutoZoom.TabIndex = 56
        Me.chkAutoZoom.Text = "Auto Zoom"
        Me.chkAutoZoom.UseVisualStyleBackColor = True
        'flex059
        Me.flex059.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        ' Sets the column indices: 0 offset type combo, 1 pick image, 2 identification text, 3
        ' edit image, 4 inactive flag; CellClick and the cast near the end depend on this order.
        Me.flex059.Columns.AddRange(New DataGridViewColumn() {Me.Column4, Me.colGetEntity, Me.Column5, Me.colEdit, Me.Column8})
        ' EditOnEnter puts a cell into edit mode as soon as it gets focus, so a combo cell opens
        ' on the first click.
        Me.flex059.EditMode = DataGridViewEditMode.EditOnEnter
        Me.flex059.Location = New System.Drawing.Point(5, 154)
        Me.flex059.Name = "flex059"
        Me.flex059.RowHeadersVisible = False
        Me.flex059.Size = New System.Drawing.Size(445, 172)
        Me.flex059.TabIndex = 55
        'Label058_x1
        Me.Label058_x1.AutoSize = True
        Me.Label058_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label058_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label058_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label058_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label058_x1.Location = New System.Drawing.Point(6, 61)
        Me.Label058_x1.Name = "Label058_x1"
        Me.Label058_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label058_x1.Size = New System.Drawing.Size(32, 13)
        Me.Label058_x1.TabIndex = 8
        Me.Label058_x1.Text = "Code"
        'chk058CreateChainageatStart_x6
        Me.chk058CreateChainageatStart_x6.BackColor = System.Drawing.SystemColors.Control
        Me.chk058CreateChainageatStart_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk058CreateChainageatStart_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk058CreateChainageatStart_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk058CreateChainageatStart_x6.Location = New System.Drawing.Point(10, 379)
        Me.chk058CreateChainageatStart_x6.Name = "chk058CreateChainageatStart_x6"
        Me.chk058CreateChainageatStart_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk058CreateChainageatStart_x6.Size = New System.Drawing.Size(152, 24)
        Me.chk058CreateChainageatStart_x6.TabIndex = 5
        Me.chk058CreateChainageatStart_x6.Text = "Create Chainage at Start"
        Me.chk058CreateChainageatStart_x6.UseVisualStyleBackColor = False
        'cmd058EndChainage_x3
        Me.cmd058EndChainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd058EndChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd058EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd058EndChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd058EndChainage_x3.Location = New System.Drawing.Point(234, 31)
        Me.cmd058EndChainage_x3.Name = "cmd058EndChainage_x3"
        Me.cmd058EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd058EndChainage_x3.Size = New System.Drawing.Size(21, 21)
        Me.cmd058EndChainage_x3.TabIndex = 8
        Me.cmd058EndChainage_x3.UseVisualStyleBackColor = False
        'chk058CreateChainageatEnd_x7
        Me.chk058CreateChainageatEnd_x7.BackColor = System.Drawing.SystemColors.Control
        Me.chk058CreateChainageatEnd_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk058CreateChainageatEnd_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk058CreateChainageatEnd_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk058CreateChainageatEnd_x7.Location = New System.Drawing.Point(298, 378)
        Me.chk058CreateChainageatEnd_x7.Name = "chk058CreateChainageatEnd_x7"
        Me.chk058CreateChainageatEnd_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk058CreateChainageatEnd_x7.Size = New System.Drawing.Size(152, 24)
        Me.chk058CreateChainageatEnd_x7.TabIndex = 6
        Me.chk058CreateChainageatEnd_x7.Text = "Create Chainage at End"
        Me.chk058CreateChainageatEnd_x7.UseVisualStyleBackColor = False
        'txtD058EndChainage_x3
        Me.txtD058EndChainage_x3.AcceptsReturn = True
        Me.txtD058EndChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD058EndChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD058EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD058EndChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD058EndChainage_x3.Location = New System.Drawing.Point(166, 32)
        ' A MaxLength of 0 removes the control's own length limit rather than allowing no text.
        Me.txtD058EndChainage_x3.MaxLength = 0
        Me.txtD058EndChainage_x3.Name = "txtD058EndChainage_x3"
        Me.txtD058EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD058EndChainage_x3.Size = New System.Drawing.Size(65, 21)
        Me.txtD058EndChainage_x3.TabIndex = 2
        'cbo058InsideCode_x9
        Me.cbo058InsideCode_x9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo058InsideCode_x9.Location = New System.Drawing.Point(166, 84)
        Me.cbo058InsideCode_x9.Name = "cbo058InsideCode_x9"
        Me.cbo058InsideCode_x9.Size = New System.Drawing.Size(216, 21)
        Me.cbo058InsideCode_x9.TabIndex = 28
        'chk058End
        Me.chk058End.BackColor = System.Drawing.SystemColors.Control
        Me.chk058End.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk058End.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk058End.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk058End.Location = New System.Drawing.Point(261, 31)
        Me.chk058End.Name = "chk058End"
        Me.chk058End.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk058End.Size = New System.Drawing.Size(97, 24)
        Me.chk058End.TabIndex = 28
        Me.chk058End.Text = "Lock to End"
        Me.chk058End.UseVisualStyleBackColor = False
        'cmd058Delete
        Me.cmd058Delete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmd058Delete.Location = New System.Drawing.Point(381, 331)
        Me.cmd058Delete.Name = "cmd058Delete"
        Me.cmd058Delete.Size = New System.Drawing.Size(69, 21)
        Me.cmd058Delete.TabIndex = 26
        Me.cmd058Delete.Text = "Delete"
        Me.cmd058Delete.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.cmd058Delete.UseVisualStyleBackColor = True
        'Label058_x3
        Me.Label058_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label058_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label058_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label058_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label058_x3.Location = New System.Drawing.Point(6, 36)
        Me.Label058_x3.Name = "Label058_x3"
        Me.Label058_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label058_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label058_x3.TabIndex = 15
        ' The label text comes from modPublics.zdat.variableItems.returnString, called with an id
        ' and the literal shown.
        Me.Label058_x3.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        'Label14
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(6, 86)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(144, 13)
        Me.Label14.TabIndex = 27
        Me.Label14.Text = "Keep positions to inner Code"
        'cmd058StartChainage_x2
        Me.cmd058StartChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd058StartChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd058StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd058StartChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd058StartChainage_x2.Location = New System.Drawing.Point(234, 7)
        Me.cmd058StartChainage_x2.Name = "cmd058StartChainage_x2"
        Me.cmd058StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd058StartChainage_x2.Size = New System.Drawing.Size(21, 21)
        Me.cmd058StartChainage_x2.TabIndex = 7
        Me.cmd058StartChainage_x2.UseVisualStyleBackColor = False
        'cbo058SelectBy
        Me.cbo058SelectBy.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The constructor sets no selection, so SelectedIndex stays -1 until the user or a caller
        ' picks Nearest or Furthest.
        Me.cbo058SelectBy.Items.AddRange(New Object() {"Nearest", "Furthest"})
        Me.cbo058SelectBy.Location = New System.Drawing.Point(115, 332)
        Me.cbo058SelectBy.Name = "cbo058SelectBy"
        Me.cbo058SelectBy.Size = New System.Drawing.Size(203, 21)
        Me.cbo058SelectBy.TabIndex = 25
        'txtD058StartChainage_x2
        Me.txtD058StartChainage_x2.AcceptsReturn = True
        Me.txtD058StartChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD058StartChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD058StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD058StartChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD058StartChainage_x2.Location = New System.Drawing.Point(166, 8)
        Me.txtD058StartChainage_x2.MaxLength = 0
        Me.txtD058StartChainage_x2.Name = "txtD058StartChainage_x2"
        Me.txtD058StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD058StartChainage_x2.Size = New System.Drawing.Size(65, 21)
        Me.txtD058StartChainage_x2.TabIndex = 1
        'Label2
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(7, 335)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(89, 13)
        Me.Label2.TabIndex = 24
        Me.Label2.Text = "Selection Method"
        'chk058Start
        Me.chk058Start.BackColor = System.Drawing.SystemColors.Control
        Me.chk058Start.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk058Start.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk058Start.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk058Start.Location = New System.Drawing.Point(261, 7)
        Me.chk058Start.Name = "chk058Start"
        Me.chk058Start.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk058Start.Size = New System.Drawing.Size(97, 24)
        Me.chk058Start.TabIndex = 27
        Me.chk058Start.Text = "Lock to Start"
        Me.chk058Start.UseVisualStyleBackColor = False
        'Label058_x2
        Me.Label058_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label058_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label058_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label058_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label058_x2.Location = New System.Drawing.Point(6, 12)
        Me.Label058_x2.Name = "Label058_x2"
        Me.Label058_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label058_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label058_x2.TabIndex = 11
        ' Same returnString lookup as the end label, with a different id and literal.
        Me.Label058_x2.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        'cbo058Code_x1
        Me.cbo058Code_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo058Code_x1.Location = New System.Drawing.Point(166, 57)
        Me.cbo058Code_x1.Name = "cbo058Code_x1"
        Me.cbo058Code_x1.Size = New System.Drawing.Size(216, 21)
        Me.cbo058Code_x1.TabIndex = 0

        Label1.AutoSize = True
        Label1.BackColor = System.Drawing.SystemColors.Control
        Label1.Cursor = System.Windows.Forms.Cursors.Default
        Label1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Label1.Location = New System.Drawing.Point(6, 135)
        Label1.Name = "Label1"
        Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label1.Size = New System.Drawing.Size(90, 13)
        Label1.TabIndex = 21
        Label1.Text = "Widen to Objects"
        'Label3
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(293, 14)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(143, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "This is for 2D movement only"

        Me.Button1.Location = New System.Drawing.Point(804, 391)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(112, 69)
        Me.Button1.TabIndex = 4
        Me.Button1.Text = "image"
        Me.Button1.UseVisualStyleBackColor = True

        ' The items set here are plain text; the list passed to modStandardRoutines.colComboList
        ' below holds the words "Layer", "Entity" and "Alignment" that CellClick tests for.
        Me.Column4.HeaderText = "Offset Type"
        Me.Column4.Items.AddRange(New Object() {"From Objects", "From Layer", "From Alignment"})
        Me.Column4.Name = "Column4"
        Me.Column4.ToolTipText = "The Code offset can be set to an object, a drawing layer or an alignment"
        'colGetEntity
        Me.colGetEntity.HeaderText = ""
        Me.colGetEntity.Name = "colGetEntity"
        Me.colGetEntity.Resizable = DataGridViewTriState.[True]
        Me.colGetEntity.Width = 20
        'Column5
        Me.Column5.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Me.Column5.HeaderText = "Object Identification"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        'colEdit
        Me.colEdit.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        Me.colEdit.HeaderText = ""
        Me.colEdit.Name = "colEdit"
        Me.colEdit.Width = 20
        'Column8
        Me.Column8.HeaderText = "Inactive"
        Me.Column8.Name = "Column8"
        Me.Column8.Width = 50

        ' The suspended layout is resumed without an immediate pass, then PerformLayout runs one
        ' pass after all the controls have been placed.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        CType(Me.flex059, ISupportInitialize).EndInit()

        ' Set after EndInit so that the grid's final state is user-fixed column widths and row
        ' heights.
        Me.flex059.AllowUserToResizeColumns = False
        Me.flex059.AllowUserToResizeRows = False

        ' Shows the shared pointer image centred on the two chainage pick buttons.
        Me.cmd058StartChainage_x2.BackgroundImageLayout = ImageLayout.Center
        Me.cmd058StartChainage_x2.BackgroundImage = My.Resources.pointer
        Me.cmd058EndChainage_x3.BackgroundImage = My.Resources.pointer
        Me.cmd058EndChainage_x3.BackgroundImageLayout = ImageLayout.Center


        Me.cmd058StartChainage_x2.BackgroundImageLayout = ImageLayout.Center
        Me.cmd058StartChainage_x2.BackgroundImage = My.Resources.pointer
        Me.cmd058EndChainage_x3.BackgroundImage = My.Resources.pointer
        Me.cmd058EndChainage_x3.BackgroundImageLayout = ImageLayout.Center
        Me.cmd058StartChainage_x2.BackgroundImageLayout = ImageLayout.Center
        Me.cmd058StartChainage_x2.BackgroundImage = My.Resources.pointer
        Me.cmd058EndChainage_x3.BackgroundImage = My.Resources.pointer
        Me.cmd058EndChainage_x3.BackgroundImageLayout = ImageLayout.Center

        ' Lines up user changes with dataEdit. The lock boxes go to the toggle methods, and the
        ' grid click goes to flex059_CellClick, which already has a Handles clause, so that method
        ' runs twice per click; eventediting pairs those two runs.
        AddHandler cbo058Code_x1.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtD058StartChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler cmd058StartChainage_x2.Click, AddressOf buttonStartclicked
        AddHandler txtD058EndChainage_x3.TextChanged, AddressOf dataEdit
        AddHandler cmd058EndChainage_x3.Click, AddressOf buttonEndclicked
        AddHandler cbo058WidenMethod_x4.SelectedIndexChanged, AddressOf dataEdit
        AddHandler chk058CreateChainageatStart_x6.CheckedChanged, AddressOf dataEdit
        AddHandler chk058CreateChainageatEnd_x7.CheckedChanged, AddressOf dataEdit
        AddHandler chk058End.CheckedChanged, AddressOf disableend
        AddHandler chk058Start.CheckedChanged, AddressOf disablestart
        AddHandler cmd058Delete.Click, AddressOf deleterow
        AddHandler cbo058SelectBy.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo058InsideCode_x9.SelectedIndexChanged, AddressOf dataEdit
        AddHandler flex059.CellClick, AddressOf flex059_CellClick
        AddHandler cmdZoomEntity.Click, AddressOf zoomEntity11
        AddHandler cmdHighLight.Click, AddressOf highlightentity11

        Me.cmd058StartChainage_x2.BackgroundImageLayout = ImageLayout.Center
        Me.cmd058StartChainage_x2.BackgroundImage = My.Resources.pointer
        Me.cmd058EndChainage_x3.BackgroundImage = My.Resources.pointer
        Me.cmd058EndChainage_x3.BackgroundImageLayout = ImageLayout.Center

        ' Places the delete icon left of the right-aligned "Delete" text so the two do not
        ' overlap.
        Me.cmd058Delete.Image = My.Resources.Delete
        Me.cmd058Delete.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft

        ' The offset type names used by the grid's first column; CellClick and createalignments
        ' compare cell 0 against these exact words.
        Dim combolist As New List(Of String)
        combolist.Add("Layer")
        combolist.Add("Entity")
        combolist.Add("Alignment")
        ' The cast works only while the first column is the DataGridViewComboBoxColumn Column4;
        ' moving another column first would throw an InvalidCastException here.
        Dim combo1 As DataGridViewComboBoxColumn = CType(flex059.Columns.Item(0), DataGridViewComboBoxColumn)
        modStandardRoutines.colComboList(combo1, combolist)
    End Sub

    Private Sub flex53Drains_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs)
        e.ThrowException = False
    End Sub


    ''' <summary>
    ''' Raised from a pick-image click with the row, that row's offset type text from cell 0, the
    ''' column to write the result to (2) and the grid itself, so a listener can write straight into
    ''' the cell.
    ''' </summary>
    Public Event getDWGData(rownum As Integer, offsettype As String, resultcolumn As Integer, flex As DataGridView)
    ''' <summary>
    ''' Has the same parameters as getDWGData and is raised from an edit-image click on Alignment or
    ''' Layer rows; CellClick compares cell 2 before and after it to decide whether anything was
    ''' edited.
    ''' </summary>
    Public Event getalignment(rownum As Integer, offsettype As String, resultcolumn As Integer, flex As DataGridView)

    ''' <summary>
    ''' Not set by the constructor, which works on its own parameter of the same name.
    ''' </summary>
    Public WithEvents Panel1 As Panel


    Public WithEvents Label058_x1 As Label


    Public WithEvents cbo058Code_x1 As ComboBox


    Public WithEvents Label058_x2 As Label


    ''' <summary>
    ''' Passed through buttonclick by buttonStartclicked and enabled or disabled by disablestart.
    ''' </summary>
    Public WithEvents txtD058StartChainage_x2 As TextBox


    Public WithEvents cmd058StartChainage_x2 As Button


    Public WithEvents Label058_x3 As Label


    ''' <summary>
    ''' Passed through buttonclick by buttonEndclicked and enabled or disabled by disableend.
    ''' </summary>
    Public WithEvents txtD058EndChainage_x3 As TextBox


    Public WithEvents cmd058EndChainage_x3 As Button


    Public WithEvents Label058_x4 As Label


    Public WithEvents cbo058WidenMethod_x4 As ComboBox


    Public WithEvents chk058CreateChainageatStart_x6 As CheckBox


    Public WithEvents chk058CreateChainageatEnd_x7 As CheckBox


    Public WithEvents chk058End As CheckBox


    Public WithEvents chk058Start As CheckBox


    Public WithEvents cmd058Delete As Button


    Public WithEvents cbo058SelectBy As ComboBox


    Public WithEvents Label2 As Label


    Public WithEvents Label1 As Label


    Public WithEvents cbo058InsideCode_x9 As ComboBox


    Public WithEvents Label14 As Label


    Public WithEvents ToolTip1 As ToolTip


    Public WithEvents Label3 As Label


    ''' <summary>
    ''' WithEvents is needed for the Handles clauses on DataError, CellFormatting and CellClick;
    ''' they attach when the constructor assigns this field.
    ''' </summary>
    Public WithEvents flex059 As DataGridView


    Public WithEvents cmdSpare2 As Button


    Public WithEvents cmdSpare1 As Button


    Public WithEvents cmdZoomEntity As Button


    Public WithEvents chkAutoZoom As CheckBox
    Public WithEvents cmdHighLight As Button


    Public WithEvents Button1 As Button


    Public WithEvents Column4 As DataGridViewComboBoxColumn


    Public WithEvents colGetEntity As DataGridViewImageColumn


    Public WithEvents Column5 As DataGridViewTextBoxColumn


    Public WithEvents colEdit As DataGridViewImageColumn


    Public WithEvents Column8 As DataGridViewCheckBoxColumn




    ''' <summary>
    ''' Has no Return, so it yields Double's default of 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
    End Function

    Public Sub fillcombos(data As String())
        Dim combetypelist As New List(Of String)
        combetypelist.AddRange(data)

    End Sub


    ''' <summary>
    ''' Starts as the constructor's classID and is shared through IEditor2.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property

    Public Sub createalignments()
        For i = 0 To flex059.Rows.Count - 1
            If flex059.Rows(i).Cells(0).Value = "Entity" Then
                Continue For
            End If
            If flex059.Rows(i).Cells(0).Value = "Layer" Then
            End If
        Next
    End Sub

    ''' <summary>
    ''' Removes the row holding the current cell.
    ''' </summary>
    Public Sub deleterow()
        Dim rownum As Integer
        Try
            ' CurrentCell is Nothing when the grid has no current cell; reading RowIndex then
            ' throws, and the Catch treats that as nothing to delete.
            rownum = flex059.CurrentCell.RowIndex
        Catch ex As Exception
            Exit Sub
        End Try
        ' The grid's placeholder row for new entries cannot be removed, so it is skipped, as is
        ' any negative index.
        If rownum >= 0 AndAlso Not flex059.Rows(rownum).IsNewRow Then
            flex059.Rows.RemoveAt(rownum)
        End If

    End Sub

    ''' <summary>
    ''' Both events pass the whole grid, leaving a listener to decide which rows or cells to act on.
    ''' </summary>
    Public Event ZoomEntity(flex As DataGridView)
    Public Event HighLightEntity(flex As DataGridView)
    Public Sub zoomEntity11()
        RaiseEvent ZoomEntity(flex059)
    End Sub
    Public Sub highlightentity11()
        RaiseEvent HighLightEntity(flex059)
    End Sub

    ''' <summary>
    ''' Shared between the two runs of flex059_CellClick for one click: the first run sets it and
    ''' raises the event, and the second sees it set, clears it and returns, so each click raises
    ''' getDWGData or getalignment only once.
    ''' </summary>
    Private eventediting As Boolean
    ''' <summary>
    ''' Shows the pointer image in every cell of both image columns whatever value the cell holds,
    ''' so rows added at run time need no image of their own.
    ''' </summary>
    Private Sub flex059_CellFormatting(sender As Object, e As DataGridViewCellFormattingEventArgs) Handles flex059.CellFormatting
        If flex059.Columns(e.ColumnIndex).Name = "colGetEntity" Then
            e.Value = My.Resources.pointer
        ElseIf flex059.Columns(e.ColumnIndex).Name = "colEdit" Then
            e.Value = My.Resources.pointer
        End If


    End Sub
    ''' <summary>
    ''' A single click reaches this method twice, once through Handles and once through AddHandler;
    ''' columns 1 and 3 use eventediting so that they act only on the first run.
    ''' </summary>
    Private Sub flex059_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flex059.CellClick
        ' A click on the column header has row index -1 and has no row cells to read.
        If e.RowIndex < 0 Then Exit Sub
        ' The offset type in cell 0 is passed on to listeners as text; an empty combo cell gives
        ' Nothing.
        Dim ed As String = flex059.Rows(e.RowIndex).Cells(0).Value

        ' First run: the flag is clear, so it is set, getDWGData and dataEditE are raised, and the
        ' method continues. Second run: the flag is set, so it is cleared and the method returns.
        If e.ColumnIndex = 1 Then
            If eventediting Then
                eventediting = False
                Exit Sub
            End If
            eventediting = True
            RaiseEvent getDWGData(e.RowIndex, ed, 2, flex059)
            RaiseEvent dataEditE()

        End If

        ' Same pairing as column 1, except that the flag is set only for Alignment or Layer rows;
        ' for other rows, both runs pass through without raising anything.
        If e.ColumnIndex = 3 Then

            If eventediting Then
                eventediting = False
                Exit Sub
            End If
            Dim elementa As String = flex059.Rows(e.RowIndex).Cells(0).Value
            ' Because of Option Compare Text, "alignment" or "LAYER" in cell 0 also match here.
            If elementa = "Alignment" Or elementa = "Layer" Then
                ' Takes cell 2 trimmed and in upper case before the listener runs, so changes only
                ' in case or surrounding spaces do not count as edits.
                Dim newx As String = Trim(UCase(flex059.Rows(e.RowIndex).Cells(2).Value))
                eventediting = True
                RaiseEvent getalignment(e.RowIndex, ed, 2, flex059)
                ' Reads cell 2 again after getalignment has run synchronously. For example, "
                ' road1" before and "ROAD1" after both become "ROAD1", so no dataEditE is raised,
                ' while "ROAD1" changing to "ROAD2" raises it.
                Dim altx As String = Trim(UCase(flex059.Rows(e.RowIndex).Cells(2).Value))
                If altx <> newx Then
                    RaiseEvent dataEditE()
                End If

            End If
        End If

        ' The Inactive checkbox column does not touch eventediting; it raises dataEditE on each
        ' run of this method.
        If e.ColumnIndex = 4 Then
            RaiseEvent dataEditE()
        End If
    End Sub

End Class

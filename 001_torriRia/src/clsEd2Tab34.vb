' Builds a fixed form of labels, text boxes, drop-down lists, buttons and a check box on a panel
' the caller passes in, and turns user actions on them into events for a host that works through
' IEditor2. The constructor creates every control, adds it to the panel, sets its layout and only
' then attaches handlers. Any text, selection or check change goes through dataEdit and raises
' dataEditE. The two pointer buttons raise buttonclick with their matching chainage text box, and
' the colour button raises buttonColour with itself. The class keeps no field values of its own
' beyond the fid string, and nothing here fills the drop-down lists' items.
Imports System.Windows.Forms
Public Class clsEd2Tab34
    Implements IEditor2
    ''' <summary>
    ''' Carries no arguments, so a listener learns only that some field changed and must read the
    ''' public control fields to find which one and its new value.
    ''' </summary>
    Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Passes the text box that belongs to the pressed pointer button, so one handler can serve
    ''' both the start and the end field by writing into whichever box it receives.
    ''' </summary>
    Event buttonclick(textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Not declared through IEditor2, so only code holding a clsEd2Tab34 reference, not just the
    ''' interface, can subscribe to it.
    ''' </summary>
    Event buttonColour(button As System.Windows.Forms.Button)
    ''' <summary>
    ''' Wired to the start pointer button below; calling it through the interface raises the same
    ''' event as a real click.
    ''' </summary>
    Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD032StartChainage_x4)
    End Sub
    ''' <summary>
    ''' Same as the start case, but hands over the end chainage text box, so the listener fills the
    ''' second field.
    ''' </summary>
    Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD032EndChainage_x5)
    End Sub
    ''' <summary>
    ''' The single path for every edit notification; each change handler attached in the constructor
    ''' calls this rather than raising dataEditE itself.
    ''' </summary>
    Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' Called from the colour button's Click handler and passes that button, so the listener can
    ''' act on the button that was pressed.
    ''' </summary>
    Sub buttonLowerColour()
        RaiseEvent buttonColour(cmd032Colour_x6)
    End Sub
    ''' <summary>
    ''' Raises the same event with the same button as buttonLowerColour, so a listener cannot tell
    ''' these two calls apart.
    ''' </summary>
    Sub buttonUpperColour()
        RaiseEvent buttonColour(cmd032Colour_x6)
    End Sub
    ''' <summary>
    ''' Backing store for fid; the constructor sets it from classID and the property setter replaces
    ''' it later.
    ''' </summary>
    Dim _Fid As String
    ''' <summary>
    ''' Inside this constructor, Panel1 means the parameter, not the public field of the same name,
    ''' so every Add and property change below goes to the caller's panel.
    ''' </summary>
    Sub New(Panel1 As Panel, classID As String)

        _Fid = classID
        ' All controls are created first because each must exist before it can be added to the
        ' panel and configured.
        Me.Label032_x1 = New Label
        Me.txtS032Name_x1 = New TextBox
        Me.Label032_x2 = New Label
        Me.cbo032SurfaceName_x2 = New ComboBox
        Me.Label032_x3 = New Label
        Me.cbo032Alignment_x3 = New ComboBox
        Me.Label032_x4 = New Label
        Me.txtD032StartChainage_x4 = New TextBox
        Me.cmd032StartChainage_x4 = New Button
        Me.Label032_x5 = New Label
        Me.txtD032EndChainage_x5 = New TextBox
        Me.cmd032EndChainage_x5 = New Button
        Me.Label032_x6 = New Label
        Me.cmd032Colour_x6 = New Button
        Me.Label032_x8 = New Label
        Me.cbo032Active_x8 = New ComboBox
        Me.chk032Selectable_x7 = New CheckBox

        ' Layout is held off while seventeen controls are added and sized; the matching
        ' ResumeLayout and PerformLayout after the last control apply it once.
        Panel1.SuspendLayout()
        '
        'Panel1
        '
        Panel1.Controls.Add(Me.Label032_x1)
        Panel1.Controls.Add(Me.txtS032Name_x1)
        Panel1.Controls.Add(Me.Label032_x2)
        Panel1.Controls.Add(Me.cbo032SurfaceName_x2)
        Panel1.Controls.Add(Me.Label032_x3)
        Panel1.Controls.Add(Me.cbo032Alignment_x3)
        Panel1.Controls.Add(Me.Label032_x4)
        Panel1.Controls.Add(Me.txtD032StartChainage_x4)
        Panel1.Controls.Add(Me.cmd032StartChainage_x4)
        Panel1.Controls.Add(Me.Label032_x5)
        Panel1.Controls.Add(Me.txtD032EndChainage_x5)
        Panel1.Controls.Add(Me.cmd032EndChainage_x5)
        Panel1.Controls.Add(Me.Label032_x6)
        Panel1.Controls.Add(Me.cmd032Colour_x6)
        Panel1.Controls.Add(Me.Label032_x8)
        Panel1.Controls.Add(Me.cbo032Active_x8)
        Panel1.Controls.Add(Me.chk032Selectable_x7)

        ' These lines overwrite the caller's panel settings, so whatever panel is passed in ends
        ' up at (73, 127), sized 470 by 231, named "Panel1", with TabIndex 1.
        Panel1.Location = New System.Drawing.Point(73, 127)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        '
        'Label032_x1
        '
        Me.Label032_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label032_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label032_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label032_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Labels sit in a column at x 18 and inputs at x 178; rows step down by roughly 24 pixels,
        ' for example 11, 35, 62, 89, 113, 137.
        Me.Label032_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label032_x1.Name = "Label032_x1"
        Me.Label032_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label032_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label032_x1.TabIndex = 11
        Me.Label032_x1.Text = "Name"
        '
        'txtS032Name_x1
        '
        Me.txtS032Name_x1.AcceptsReturn = True
        Me.txtS032Name_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtS032Name_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS032Name_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS032Name_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS032Name_x1.Location = New System.Drawing.Point(178, 11)
        ' A MaxLength of 0 sets no limit of its own, so the text box allows up to the control's
        ' maximum length.
        Me.txtS032Name_x1.MaxLength = 0
        Me.txtS032Name_x1.Name = "txtS032Name_x1"
        Me.txtS032Name_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS032Name_x1.Size = New System.Drawing.Size(192, 21)
        ' Tab order comes from TabIndex, not from the order of Add calls: name 12, surface 13,
        ' alignment 15, start 17, end 19, start pointer 20, selectable 22, end pointer 23, active
        ' 24, colour 26.
        Me.txtS032Name_x1.TabIndex = 12
        '
        'Label032_x2
        '
        Me.Label032_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label032_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label032_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label032_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label032_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label032_x2.Name = "Label032_x2"
        Me.Label032_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label032_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label032_x2.TabIndex = 14
        Me.Label032_x2.Text = "Surface Name"
        '
        'cbo032SurfaceName_x2
        '
        Me.cbo032SurfaceName_x2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The open list is wider than the 220-pixel box, so longer item texts can be read when the
        ' list is dropped down.
        Me.cbo032SurfaceName_x2.DropDownWidth = 290
        Me.cbo032SurfaceName_x2.Location = New System.Drawing.Point(178, 35)
        Me.cbo032SurfaceName_x2.Name = "cbo032SurfaceName_x2"
        Me.cbo032SurfaceName_x2.Size = New System.Drawing.Size(220, 21)
        Me.cbo032SurfaceName_x2.TabIndex = 13
        '
        'Label032_x3
        '
        Me.Label032_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label032_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label032_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label032_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label032_x3.Location = New System.Drawing.Point(18, 62)
        Me.Label032_x3.Name = "Label032_x3"
        Me.Label032_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label032_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label032_x3.TabIndex = 16
        Me.Label032_x3.Text = "Alignment"
        '
        'cbo032Alignment_x3
        '
        Me.cbo032Alignment_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo032Alignment_x3.DropDownWidth = 290
        Me.cbo032Alignment_x3.Location = New System.Drawing.Point(178, 62)
        Me.cbo032Alignment_x3.Name = "cbo032Alignment_x3"
        Me.cbo032Alignment_x3.Size = New System.Drawing.Size(220, 21)
        Me.cbo032Alignment_x3.TabIndex = 15
        '
        'Label032_x4
        '
        Me.Label032_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label032_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label032_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label032_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label032_x4.Location = New System.Drawing.Point(18, 89)
        Me.Label032_x4.Name = "Label032_x4"
        Me.Label032_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label032_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label032_x4.TabIndex = 18
        ' Unlike the fixed captions, this text comes from a call made while the constructor runs,
        ' so modPublics.zdat.variableItems must already be usable when this class is constructed.
        Me.Label032_x4.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD032StartChainage_x4
        '
        Me.txtD032StartChainage_x4.AcceptsReturn = True
        Me.txtD032StartChainage_x4.BackColor = System.Drawing.SystemColors.Window
        Me.txtD032StartChainage_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD032StartChainage_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD032StartChainage_x4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD032StartChainage_x4.Location = New System.Drawing.Point(178, 89)
        Me.txtD032StartChainage_x4.MaxLength = 0
        Me.txtD032StartChainage_x4.Name = "txtD032StartChainage_x4"
        Me.txtD032StartChainage_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD032StartChainage_x4.Size = New System.Drawing.Size(192, 21)
        Me.txtD032StartChainage_x4.TabIndex = 17
        '
        'cmd032StartChainage_x4
        '
        Me.cmd032StartChainage_x4.BackColor = System.Drawing.SystemColors.Control
        Me.cmd032StartChainage_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd032StartChainage_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd032StartChainage_x4.ForeColor = System.Drawing.SystemColors.ControlText
        ' Placed one pixel higher and one pixel taller than the text box, which sits at y 89 with
        ' height 21, so the 22-pixel square lines up with the field beside it.
        Me.cmd032StartChainage_x4.Location = New System.Drawing.Point(376, 88)
        Me.cmd032StartChainage_x4.Name = "cmd032StartChainage_x4"
        Me.cmd032StartChainage_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd032StartChainage_x4.Size = New System.Drawing.Size(22, 22)
        Me.cmd032StartChainage_x4.TabIndex = 20
        ' With visual-style colouring off, the BackColor set above is drawn, and the pointer image
        ' assigned after layout sits on it.
        Me.cmd032StartChainage_x4.UseVisualStyleBackColor = False
        '
        'Label032_x5
        '
        Me.Label032_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label032_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label032_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label032_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label032_x5.Location = New System.Drawing.Point(18, 113)
        Me.Label032_x5.Name = "Label032_x5"
        Me.Label032_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label032_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label032_x5.TabIndex = 21
        ' Same runtime lookup as the start label, with its own index, so the same setup is needed
        ' before construction.
        Me.Label032_x5.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD032EndChainage_x5
        '
        Me.txtD032EndChainage_x5.AcceptsReturn = True
        Me.txtD032EndChainage_x5.BackColor = System.Drawing.SystemColors.Window
        Me.txtD032EndChainage_x5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD032EndChainage_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD032EndChainage_x5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD032EndChainage_x5.Location = New System.Drawing.Point(178, 113)
        Me.txtD032EndChainage_x5.MaxLength = 0
        Me.txtD032EndChainage_x5.Name = "txtD032EndChainage_x5"
        Me.txtD032EndChainage_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD032EndChainage_x5.Size = New System.Drawing.Size(192, 21)
        ' The end text box has TabIndex 19, below the start pointer button's 20, so Tab moves from
        ' the start box straight to the end box and skips that button.
        Me.txtD032EndChainage_x5.TabIndex = 19
        '
        'cmd032EndChainage_x5
        '
        Me.cmd032EndChainage_x5.BackColor = System.Drawing.SystemColors.Control
        Me.cmd032EndChainage_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd032EndChainage_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd032EndChainage_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd032EndChainage_x5.Location = New System.Drawing.Point(376, 112)
        Me.cmd032EndChainage_x5.Name = "cmd032EndChainage_x5"
        Me.cmd032EndChainage_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd032EndChainage_x5.Size = New System.Drawing.Size(22, 22)
        Me.cmd032EndChainage_x5.TabIndex = 23
        Me.cmd032EndChainage_x5.UseVisualStyleBackColor = False
        '
        'Label032_x6
        '
        Me.Label032_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label032_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label032_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label032_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label032_x6.Location = New System.Drawing.Point(18, 137)
        Me.Label032_x6.Name = "Label032_x6"
        Me.Label032_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label032_x6.Size = New System.Drawing.Size(152, 24)
        Me.Label032_x6.TabIndex = 25
        Me.Label032_x6.Text = "Colour"
        '
        'cmd032Colour_x6
        '
        Me.cmd032Colour_x6.BackColor = System.Drawing.SystemColors.Control
        Me.cmd032Colour_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd032Colour_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd032Colour_x6.ForeColor = System.Drawing.SystemColors.ControlText
        ' The colour button has no caption; apart from its 72 by 24 size, only the listener
        ' reacting to buttonColour decides what it shows.
        Me.cmd032Colour_x6.Location = New System.Drawing.Point(178, 137)
        Me.cmd032Colour_x6.Name = "cmd032Colour_x6"
        Me.cmd032Colour_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd032Colour_x6.Size = New System.Drawing.Size(72, 24)
        Me.cmd032Colour_x6.TabIndex = 26
        Me.cmd032Colour_x6.UseVisualStyleBackColor = False
        '
        'Label032_x8
        '
        Me.Label032_x8.BackColor = System.Drawing.SystemColors.Control
        Me.Label032_x8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label032_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label032_x8.ForeColor = System.Drawing.SystemColors.ControlText
        ' The Active row is at y 185, below the Selectable check box at y 160, so the screen order
        ' differs from the _x7 and _x8 numbering.
        Me.Label032_x8.Location = New System.Drawing.Point(18, 185)
        Me.Label032_x8.Name = "Label032_x8"
        Me.Label032_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label032_x8.Size = New System.Drawing.Size(152, 24)
        Me.Label032_x8.TabIndex = 27
        Me.Label032_x8.Text = "Active"
        '
        'cbo032Active_x8
        '
        Me.cbo032Active_x8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo032Active_x8.Location = New System.Drawing.Point(178, 185)
        Me.cbo032Active_x8.Name = "cbo032Active_x8"
        Me.cbo032Active_x8.Size = New System.Drawing.Size(192, 21)
        Me.cbo032Active_x8.TabIndex = 24
        '
        'chk032Selectable_x7
        '
        Me.chk032Selectable_x7.BackColor = System.Drawing.SystemColors.Control
        ' The box starts checked; this is set before any handler is attached, so it does not raise
        ' dataEditE while the form is being built.
        Me.chk032Selectable_x7.Checked = True
        Me.chk032Selectable_x7.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chk032Selectable_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk032Selectable_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk032Selectable_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk032Selectable_x7.Location = New System.Drawing.Point(178, 160)
        Me.chk032Selectable_x7.Name = "chk032Selectable_x7"
        Me.chk032Selectable_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk032Selectable_x7.Size = New System.Drawing.Size(152, 24)
        Me.chk032Selectable_x7.TabIndex = 22
        Me.chk032Selectable_x7.Text = "Selectable"
        Me.chk032Selectable_x7.UseVisualStyleBackColor = False

        ' Passing False defers the pending layout, and the explicit PerformLayout that follows
        ' runs it once for all the controls added above.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' The two pointer buttons share one resource image, centred so it stays in the middle of
        ' the 22-pixel square.
        Me.cmd032StartChainage_x4.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd032StartChainage_x4.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        Me.cmd032EndChainage_x5.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd032EndChainage_x5.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        ' Handlers are attached only after every Text, Checked and selection value is set;
        ' attached earlier, building the form would fire a burst of dataEditE events. The lambdas
        ' drop the sender and event arguments, which VB allows through relaxed delegates.
        AddHandler txtS032Name_x1.TextChanged, Sub() dataEdit()
        AddHandler cbo032SurfaceName_x2.SelectedIndexChanged, Sub() dataEdit()
        AddHandler cbo032Alignment_x3.SelectedIndexChanged, Sub() dataEdit()
        AddHandler txtD032StartChainage_x4.TextChanged, Sub() dataEdit()
        ' Clicks go through the interface methods, so the buttonclick payload is decided in one
        ' place for each button.
        AddHandler cmd032StartChainage_x4.Click, Sub() buttonStartclicked()
        AddHandler txtD032EndChainage_x5.TextChanged, Sub() dataEdit()
        AddHandler cmd032EndChainage_x5.Click, Sub() buttonEndclicked()
        ' The colour click is routed only through buttonLowerColour.
        AddHandler cmd032Colour_x6.Click, Sub() buttonLowerColour()
        AddHandler cbo032Active_x8.SelectedIndexChanged, Sub() dataEdit()
        AddHandler chk032Selectable_x7.CheckedChanged, Sub() dataEdit()

    End Sub
    ''' <summary>
    ''' The constructor's parameter of the same name does not set this field, so it holds whatever
    ''' outside code assigns, and Nothing until then.
    ''' </summary>
    Public WithEvents Panel1 As Panel

    ''' <summary>
    ''' The control fields are public so the host can read and fill values directly; no Handles
    ''' clauses use WithEvents here, and all wiring is done with AddHandler in the constructor.
    ''' </summary>
    Public WithEvents Label032_x1 As Label

    Public WithEvents txtS032Name_x1 As TextBox

    Public WithEvents Label032_x2 As Label

    Public WithEvents cbo032SurfaceName_x2 As ComboBox

    Public WithEvents Label032_x3 As Label

    Public WithEvents cbo032Alignment_x3 As ComboBox

    Public WithEvents Label032_x4 As Label

    ''' <summary>
    ''' This box is the one handed on by buttonclick when the start pointer button is pressed.
    ''' </summary>
    Public WithEvents txtD032StartChainage_x4 As TextBox

    Public WithEvents cmd032StartChainage_x4 As Button

    Public WithEvents Label032_x5 As Label

    ''' <summary>
    ''' This box is handed on by buttonclick for the end pointer button.
    ''' </summary>
    Public WithEvents txtD032EndChainage_x5 As TextBox

    Public WithEvents cmd032EndChainage_x5 As Button

    Public WithEvents Label032_x6 As Label

    ''' <summary>
    ''' This button is the argument of every buttonColour event raised by this class.
    ''' </summary>
    Public WithEvents cmd032Colour_x6 As Button

    Public WithEvents Label032_x8 As Label

    Public WithEvents cbo032Active_x8 As ComboBox

    Public WithEvents chk032Selectable_x7 As CheckBox

    ''' <summary>
    ''' The body is empty, so the function returns the default Double value, 0.
    ''' </summary>
    Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
    End Function
    ''' <summary>
    ''' Reads and writes _Fid directly with no checks, so Nothing, an empty string or a repeated id
    ''' are all stored as given.
    ''' </summary>
    Property fid() As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property

End Class

''' <summary>
''' Builds a fixed editing form inside a panel handed in by the caller: a code list, start and end
''' chainage text boxes each paired with a small picker button, widen method and alignment lists,
''' and two check boxes. Every change to any input raises dataEditE through dataEdit, and each
''' picker button raises buttonclick carrying the text box beside it, so a listener can fill that
''' box. The class keeps no field values of its own beyond the id in _Fid; callers read and set the
''' inputs through the public control fields. The lists are created empty, and nothing here fills
''' them.
''' </summary>
Public Class clsEd2Tab8
    Implements IEditor2

    ''' <summary>
    ''' Holds the id passed to the constructor; the fid property reads it and can replace it later.
    ''' </summary>
    Private _Fid As String

    ''' <summary>
    ''' Carries no arguments, so a listener must read the control fields to learn what changed. It
    ''' is raised from dataEdit, which every input's change event calls.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Passes the text box that sits beside the clicked button, so a single handler can serve both
    ''' the start and end pickers and write its result into the right box.
    ''' </summary>
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' Pairs the start button with the start text box; if the layout or fields are renamed, this
    ''' pairing must stay matched or picked values land in the wrong box.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD006StartChainage_x2)
    End Sub

    ''' <summary>
    ''' Pairs the end button with the end text box, mirroring buttonStartclicked.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD006EndChainage_x3)
    End Sub

    ''' <summary>
    ''' Public, so outside code can raise the same change notification that the inputs raise.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' The class is not itself a control: it creates its controls and adds them to the caller's
    ''' panel. Inside this constructor the parameter Panel1 hides the field of the same name, so
    ''' every Panel1 line below acts on the caller's panel and also replaces its font, position,
    ''' size, padding, name and tab index.
    ''' </summary>
    Public Sub New(ByVal Panel1 As System.Windows.Forms.Panel, ByVal classID As String)

        ' Stored before any control exists, so fid is valid as soon as construction ends.
        _Fid = classID


        Me.Label006_x1 = New System.Windows.Forms.Label()
        Me.cbo006Code_x1 = New System.Windows.Forms.ComboBox()
        Me.Label006_x2 = New System.Windows.Forms.Label()
        Me.txtD006StartChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd006StartChainage_x2 = New System.Windows.Forms.Button()
        Me.Label006_x3 = New System.Windows.Forms.Label()
        Me.txtD006EndChainage_x3 = New System.Windows.Forms.TextBox()
        Me.cmd006EndChainage_x3 = New System.Windows.Forms.Button()
        Me.Label006_x4 = New System.Windows.Forms.Label()
        Me.cbo006WidenMethod_x4 = New System.Windows.Forms.ComboBox()
        Me.Label006_x5 = New System.Windows.Forms.Label()
        Me.cbo006Alignment_x5 = New System.Windows.Forms.ComboBox()
        Me.chk006CreateChainageatStart_x6 = New System.Windows.Forms.CheckBox()
        Me.chk006CreateChainageatEnd_x7 = New System.Windows.Forms.CheckBox()
        ' Layout is suspended while fourteen controls are added and configured, so the panel lays
        ' out once at the end rather than after each change.
        Panel1.SuspendLayout()
        '
        'Panel1
        '
        Panel1.Controls.Add(Me.Label006_x1)
        Panel1.Controls.Add(Me.cbo006Code_x1)
        Panel1.Controls.Add(Me.Label006_x2)
        Panel1.Controls.Add(Me.txtD006StartChainage_x2)
        Panel1.Controls.Add(Me.cmd006StartChainage_x2)
        Panel1.Controls.Add(Me.Label006_x3)
        Panel1.Controls.Add(Me.txtD006EndChainage_x3)
        Panel1.Controls.Add(Me.cmd006EndChainage_x3)
        Panel1.Controls.Add(Me.Label006_x4)
        Panel1.Controls.Add(Me.cbo006WidenMethod_x4)
        Panel1.Controls.Add(Me.Label006_x5)
        Panel1.Controls.Add(Me.cbo006Alignment_x5)
        Panel1.Controls.Add(Me.chk006CreateChainageatStart_x6)
        Panel1.Controls.Add(Me.chk006CreateChainageatEnd_x7)
        ' Places the caller's panel at 100,184 with a size of 470 by 231, whatever it had before;
        ' the control rows below end near y 189, inside that height.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(100, 184)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        '
        'Label006_x1
        '
        Me.Label006_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label006_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label006_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label006_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The layout is a grid: labels at x 18 and 152 wide, inputs at x 178, picker buttons at x
        ' 376, with rows at y 11, 37, 61, 85 and 111.
        Me.Label006_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label006_x1.Name = "Label006_x1"
        Me.Label006_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label006_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label006_x1.TabIndex = 8
        Me.Label006_x1.Text = "Code"
        '
        'cbo006Code_x1
        '
        Me.cbo006Code_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo006Code_x1.Location = New System.Drawing.Point(178, 11)
        Me.cbo006Code_x1.Name = "cbo006Code_x1"
        Me.cbo006Code_x1.Size = New System.Drawing.Size(192, 21)
        Me.cbo006Code_x1.TabIndex = 0
        '
        'Label006_x2
        '
        Me.Label006_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label006_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label006_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label006_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label006_x2.Location = New System.Drawing.Point(18, 37)
        Me.Label006_x2.Name = "Label006_x2"
        Me.Label006_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label006_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label006_x2.TabIndex = 11
        ' The label text comes from returnString with 85 and a fallback-looking literal, unlike
        ' the Code, Widen Method and Alignment labels, which use fixed literals.
        Me.Label006_x2.Text = zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD006StartChainage_x2
        '
        Me.txtD006StartChainage_x2.AcceptsReturn = True
        Me.txtD006StartChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD006StartChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD006StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD006StartChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD006StartChainage_x2.Location = New System.Drawing.Point(178, 37)
        Me.txtD006StartChainage_x2.MaxLength = 0
        Me.txtD006StartChainage_x2.Name = "txtD006StartChainage_x2"
        Me.txtD006StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD006StartChainage_x2.Size = New System.Drawing.Size(192, 21)
        ' Inputs take tab indexes 0 to 6 in top-down order and the picker buttons take 7 and 8, so
        ' Tab walks every field before reaching either button; labels hold higher indexes but
        ' never take focus.
        Me.txtD006StartChainage_x2.TabIndex = 1
        '
        'cmd006StartChainage_x2
        '
        Me.cmd006StartChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd006StartChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd006StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd006StartChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd006StartChainage_x2.Location = New System.Drawing.Point(376, 37)
        Me.cmd006StartChainage_x2.Name = "cmd006StartChainage_x2"
        Me.cmd006StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' The buttons are 22 by 22 with no text; their pointer image is attached after layout
        ' resumes.
        Me.cmd006StartChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd006StartChainage_x2.TabIndex = 7
        Me.cmd006StartChainage_x2.UseVisualStyleBackColor = False
        '
        'Label006_x3
        '
        Me.Label006_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label006_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label006_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label006_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label006_x3.Location = New System.Drawing.Point(18, 61)
        Me.Label006_x3.Name = "Label006_x3"
        Me.Label006_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label006_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label006_x3.TabIndex = 15
        ' End label text is looked up the same way as the start label, with 97 and its own
        ' literal.
        Me.Label006_x3.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD006EndChainage_x3
        '
        Me.txtD006EndChainage_x3.AcceptsReturn = True
        Me.txtD006EndChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD006EndChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD006EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD006EndChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD006EndChainage_x3.Location = New System.Drawing.Point(178, 61)
        Me.txtD006EndChainage_x3.MaxLength = 0
        Me.txtD006EndChainage_x3.Name = "txtD006EndChainage_x3"
        Me.txtD006EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD006EndChainage_x3.Size = New System.Drawing.Size(192, 21)
        Me.txtD006EndChainage_x3.TabIndex = 2
        '
        'cmd006EndChainage_x3
        '
        Me.cmd006EndChainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd006EndChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd006EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd006EndChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd006EndChainage_x3.Location = New System.Drawing.Point(376, 61)
        Me.cmd006EndChainage_x3.Name = "cmd006EndChainage_x3"
        Me.cmd006EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd006EndChainage_x3.Size = New System.Drawing.Size(22, 22)
        ' Follows the start button's 7, keeping both pickers after all the inputs in tab order.
        Me.cmd006EndChainage_x3.TabIndex = 8
        Me.cmd006EndChainage_x3.UseVisualStyleBackColor = False
        '
        'Label006_x4
        '
        Me.Label006_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label006_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label006_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label006_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label006_x4.Location = New System.Drawing.Point(18, 85)
        Me.Label006_x4.Name = "Label006_x4"
        Me.Label006_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label006_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label006_x4.TabIndex = 19
        Me.Label006_x4.Text = "Widen Method"
        '
        'cbo006WidenMethod_x4
        '
        Me.cbo006WidenMethod_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo006WidenMethod_x4.Location = New System.Drawing.Point(178, 85)
        Me.cbo006WidenMethod_x4.Name = "cbo006WidenMethod_x4"
        Me.cbo006WidenMethod_x4.Size = New System.Drawing.Size(192, 21)
        Me.cbo006WidenMethod_x4.TabIndex = 3
        '
        'Label006_x5
        '
        Me.Label006_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label006_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label006_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label006_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label006_x5.Location = New System.Drawing.Point(18, 111)
        Me.Label006_x5.Name = "Label006_x5"
        Me.Label006_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label006_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label006_x5.TabIndex = 21
        Me.Label006_x5.Text = "Alignment"
        '
        'cbo006Alignment_x5
        '
        Me.cbo006Alignment_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The open list is 290 wide against a 220 wide box, so long alignment entries are shown in
        ' full when the list drops down.
        Me.cbo006Alignment_x5.DropDownWidth = 290
        Me.cbo006Alignment_x5.Location = New System.Drawing.Point(178, 111)
        Me.cbo006Alignment_x5.Name = "cbo006Alignment_x5"
        ' Wider than the other inputs (220 against 192) so it reaches the picker buttons' right
        ' edge at x 398.
        Me.cbo006Alignment_x5.Size = New System.Drawing.Size(220, 21)
        Me.cbo006Alignment_x5.TabIndex = 4
        '
        'chk006CreateChainageatStart_x6
        '
        Me.chk006CreateChainageatStart_x6.BackColor = System.Drawing.SystemColors.Control
        Me.chk006CreateChainageatStart_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk006CreateChainageatStart_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk006CreateChainageatStart_x6.ForeColor = System.Drawing.SystemColors.ControlText
        ' The check boxes sit in the input column with no separate label, relying on their own
        ' text, at y 141 and 165.
        Me.chk006CreateChainageatStart_x6.Location = New System.Drawing.Point(178, 141)
        Me.chk006CreateChainageatStart_x6.Name = "chk006CreateChainageatStart_x6"
        Me.chk006CreateChainageatStart_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk006CreateChainageatStart_x6.Size = New System.Drawing.Size(152, 24)
        Me.chk006CreateChainageatStart_x6.TabIndex = 5
        Me.chk006CreateChainageatStart_x6.Text = "Create Chainage at Start"
        Me.chk006CreateChainageatStart_x6.UseVisualStyleBackColor = False
        '
        'chk006CreateChainageatEnd_x7
        '
        Me.chk006CreateChainageatEnd_x7.BackColor = System.Drawing.SystemColors.Control
        Me.chk006CreateChainageatEnd_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk006CreateChainageatEnd_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk006CreateChainageatEnd_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk006CreateChainageatEnd_x7.Location = New System.Drawing.Point(178, 165)
        Me.chk006CreateChainageatEnd_x7.Name = "chk006CreateChainageatEnd_x7"
        Me.chk006CreateChainageatEnd_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk006CreateChainageatEnd_x7.Size = New System.Drawing.Size(152, 24)
        Me.chk006CreateChainageatEnd_x7.TabIndex = 6
        Me.chk006CreateChainageatEnd_x7.Text = "Create Chainage at End"
        Me.chk006CreateChainageatEnd_x7.UseVisualStyleBackColor = False
        ' ResumeLayout(False) skips an immediate pass and PerformLayout then runs one, applying
        ' all the settings above in a single layout.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Both buttons share the pointer resource, centred, giving them an icon instead of text.
        Me.cmd006StartChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd006StartChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd006EndChainage_x3.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd006EndChainage_x3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        ' Handlers are attached only after every property is set, so building the form raises no
        ' dataEditE. The lambdas drop the sender and event arguments; because each is a new
        ' anonymous delegate, RemoveHandler with a fresh lambda will not detach them.
        AddHandler cbo006Code_x1.SelectedIndexChanged, Sub() dataEdit()
        ' TextChanged fires on each keystroke, so typing a value such as 125.5 raises dataEditE
        ' five times, once per character.
        AddHandler txtD006StartChainage_x2.TextChanged, Sub() dataEdit()
        ' Clicks route through buttonStartclicked, which raises buttonclick with the start text
        ' box.
        AddHandler cmd006StartChainage_x2.Click, Sub() buttonStartclicked()
        AddHandler txtD006EndChainage_x3.TextChanged, Sub() dataEdit()
        ' Clicks route through buttonEndclicked, which raises buttonclick with the end text box.
        AddHandler cmd006EndChainage_x3.Click, Sub() buttonEndclicked()
        AddHandler cbo006WidenMethod_x4.SelectedIndexChanged, Sub() dataEdit()
        AddHandler cbo006Alignment_x5.SelectedIndexChanged, Sub() dataEdit()
        ' Both check boxes report through the same dataEdit path as the other inputs.
        AddHandler chk006CreateChainageatStart_x6.CheckedChanged, Sub() dataEdit()
        AddHandler chk006CreateChainageatEnd_x7.CheckedChanged, Sub() dataEdit()
    End Sub
    ''' <summary>
    ''' Declared WithEvents, but the constructor's parameter of the same name does not assign it.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel

    ''' <summary>
    ''' The control fields are public so callers can read and set the form's values directly; each
    ''' is created in the constructor, and none exists before it runs.
    ''' </summary>
    Public WithEvents Label006_x1 As System.Windows.Forms.Label

    Public WithEvents cbo006Code_x1 As System.Windows.Forms.ComboBox

    Public WithEvents Label006_x2 As System.Windows.Forms.Label

    Public WithEvents txtD006StartChainage_x2 As System.Windows.Forms.TextBox

    Public WithEvents cmd006StartChainage_x2 As System.Windows.Forms.Button

    Public WithEvents Label006_x3 As System.Windows.Forms.Label

    Public WithEvents txtD006EndChainage_x3 As System.Windows.Forms.TextBox

    Public WithEvents cmd006EndChainage_x3 As System.Windows.Forms.Button

    Public WithEvents Label006_x4 As System.Windows.Forms.Label

    Public WithEvents cbo006WidenMethod_x4 As System.Windows.Forms.ComboBox

    Public WithEvents Label006_x5 As System.Windows.Forms.Label

    Public WithEvents cbo006Alignment_x5 As System.Windows.Forms.ComboBox

    Public WithEvents chk006CreateChainageatStart_x6 As System.Windows.Forms.CheckBox

    Public WithEvents chk006CreateChainageatEnd_x7 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' Has an empty body, so it returns the Double default of 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Reads and writes the same _Fid set by the constructor, so the id can be changed after the
    ''' form is built.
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

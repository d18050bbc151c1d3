''' <summary>
''' Builds an editor made of labels, two text boxes with picker buttons, two drop-down lists and two
''' check boxes, all placed into a panel the caller passes in, and reports user activity to whoever
''' listens through the IEditor2 events. The constructor creates and lays out every control, then
''' wires each one so that any change in value ends in dataEdit raising dataEditE, while the two
''' picker buttons raise buttonclick with the text box they belong to. A listener is expected to
''' subscribe to both events and to read or fill the public control fields itself, because the
''' events carry no values. The fid property exposes the identifier handed to the constructor.
''' </summary>
Public Class clsEd2Tab12
    Implements IEditor2

    ''' <summary>
    ''' Holds the identifier given as classID in the constructor and is read and replaced only
    ''' through the fid property.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' Carries the text box that sits next to the clicked picker button, so one handler can serve
    ''' both buttons and write its result into the right field, for example txtD010EndChainage_x2
    ''' when the end button is pressed.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Has no arguments, so a listener must read the controls itself to learn what changed.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Called from the start picker button's Click handler and also callable through IEditor2, so
    ''' raising the event from code behaves like a real click.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD010StartChainage_x1)
    End Sub
    ''' <summary>
    ''' Same as the start case but passes the end text box, so a listener that fills the passed box
    ''' updates the end value.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD010EndChainage_x2)
    End Sub

    ''' <summary>
    ''' Single funnel for every value change on the panel, including text edits, list selections and
    ''' check box toggles, so listeners see one event type whatever the source.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' All controls are created first, then added to the panel, then styled, and only after that
    ''' are the event handlers attached, so setting up the controls never raises dataEditE.
    ''' </summary>
    Public Sub New(Panel1 As Panel, ByVal classID As String)
        _Fid = classID
        Label010_x1 = New Label()
        txtD010StartChainage_x1 = New TextBox()
        cmd010StartChainage_x1 = New Button()
        Label010_x2 = New Label()
        txtD010EndChainage_x2 = New TextBox()
        cmd010EndChainage_x2 = New Button()
        Label010_x3 = New Label()
        cbo010LeftCode_x3 = New ComboBox()
        Label010_x4 = New Label()
        cbo010RightCode_x4 = New ComboBox()
        chk010CreateChainageatStart_x5 = New CheckBox()
        chk010CreateChainageatEnd_x6 = New CheckBox()

        ' Layout is suspended while a dozen controls are added and positioned, so the panel does
        ' not re-run layout after each single property change.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Me.Label010_x1)
        Panel1.Controls.Add(Me.txtD010StartChainage_x1)
        Panel1.Controls.Add(Me.cmd010StartChainage_x1)
        Panel1.Controls.Add(Me.Label010_x2)
        Panel1.Controls.Add(Me.txtD010EndChainage_x2)
        Panel1.Controls.Add(Me.cmd010EndChainage_x2)
        Panel1.Controls.Add(Me.Label010_x3)
        Panel1.Controls.Add(Me.cbo010LeftCode_x3)
        Panel1.Controls.Add(Me.Label010_x4)
        Panel1.Controls.Add(Me.cbo010RightCode_x4)
        Panel1.Controls.Add(Me.chk010CreateChainageatStart_x5)
        Panel1.Controls.Add(Me.chk010CreateChainageatEnd_x6)
        ' The panel is 470 by 231; the rightmost controls, the picker buttons at x 336 with width
        ' 22, end at x 358, and the lowest check box ends at y 165, so everything fits inside it.
        Panel1.Location = New System.Drawing.Point(9, 86)
        Panel1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        '
        'Label010_x1
        '
        Me.Label010_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label010_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label010_x1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label010_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label010_x1.Location = New System.Drawing.Point(18, 16)
        Me.Label010_x1.Name = "Label010_x1"
        Me.Label010_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label010_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label010_x1.TabIndex = 7
        ' The label text is obtained from zdat.variableItems.returnString with the number 85 and
        ' the English text, whereas the Left Code and Right Code labels below use fixed literal
        ' text.
        Me.Label010_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD010StartChainage_x1
        '
        Me.txtD010StartChainage_x1.AcceptsReturn = True
        Me.txtD010StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtD010StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD010StartChainage_x1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtD010StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD010StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' In WinForms a MaxLength of 0 removes the character limit, so any length of chainage text
        ' is accepted here and must be checked by the code that reads it.
        Me.txtD010StartChainage_x1.MaxLength = 0
        Me.txtD010StartChainage_x1.Name = "txtD010StartChainage_x1"
        Me.txtD010StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD010StartChainage_x1.Size = New System.Drawing.Size(152, 21)
        ' Tab order runs through the inputs first: start text 0, end text 1, left list 2, right
        ' list 3, the check boxes 4 and 5, and only then the picker buttons 6 and 7.
        Me.txtD010StartChainage_x1.TabIndex = 0
        '
        'cmd010StartChainage_x1
        '
        Me.cmd010StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        Me.cmd010StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd010StartChainage_x1.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmd010StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd010StartChainage_x1.Location = New System.Drawing.Point(336, 11)
        Me.cmd010StartChainage_x1.Name = "cmd010StartChainage_x1"
        Me.cmd010StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd010StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        ' The picker buttons come last in the tab order, so keyboard users reach every input
        ' before any button.
        Me.cmd010StartChainage_x1.TabIndex = 6
        Me.cmd010StartChainage_x1.UseVisualStyleBackColor = False
        '
        'Label010_x2
        '
        Me.Label010_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label010_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label010_x2.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label010_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label010_x2.Location = New System.Drawing.Point(18, 40)
        Me.Label010_x2.Name = "Label010_x2"
        Me.Label010_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label010_x2.Size = New System.Drawing.Size(152, 24)
        ' Labels do not take focus by default, so their TabIndex values of 7, 12, 16 and 18 have
        ' no effect on the keyboard order of the inputs.
        Me.Label010_x2.TabIndex = 12
        Me.Label010_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD010EndChainage_x2
        '
        Me.txtD010EndChainage_x2.AcceptsReturn = True
        Me.txtD010EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD010EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD010EndChainage_x2.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.txtD010EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD010EndChainage_x2.Location = New System.Drawing.Point(178, 35)
        Me.txtD010EndChainage_x2.MaxLength = 0
        Me.txtD010EndChainage_x2.Name = "txtD010EndChainage_x2"
        Me.txtD010EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD010EndChainage_x2.Size = New System.Drawing.Size(152, 21)
        Me.txtD010EndChainage_x2.TabIndex = 1
        '
        'cmd010EndChainage_x2
        '
        Me.cmd010EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd010EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd010EndChainage_x2.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cmd010EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd010EndChainage_x2.Location = New System.Drawing.Point(336, 35)
        Me.cmd010EndChainage_x2.Name = "cmd010EndChainage_x2"
        Me.cmd010EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd010EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd010EndChainage_x2.TabIndex = 7
        Me.cmd010EndChainage_x2.UseVisualStyleBackColor = False
        '
        'Label010_x3
        '
        Me.Label010_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label010_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label010_x3.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label010_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label010_x3.Location = New System.Drawing.Point(18, 64)
        Me.Label010_x3.Name = "Label010_x3"
        Me.Label010_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label010_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label010_x3.TabIndex = 16
        ' This text is set directly, so it is not fetched through returnString the way the two
        ' chainage labels are.
        Me.Label010_x3.Text = "Left Code"
        '
        'cbo010LeftCode_x3
        '
        Me.cbo010LeftCode_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo010LeftCode_x3.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cbo010LeftCode_x3.Location = New System.Drawing.Point(178, 59)
        Me.cbo010LeftCode_x3.Name = "cbo010LeftCode_x3"
        Me.cbo010LeftCode_x3.Size = New System.Drawing.Size(152, 21)
        Me.cbo010LeftCode_x3.TabIndex = 2
        '
        'Label010_x4
        '
        Me.Label010_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label010_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label010_x4.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.Label010_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label010_x4.Location = New System.Drawing.Point(18, 92)
        Me.Label010_x4.Name = "Label010_x4"
        Me.Label010_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label010_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label010_x4.TabIndex = 18
        Me.Label010_x4.Text = "Right Code"
        '
        'cbo010RightCode_x4
        '
        Me.cbo010RightCode_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo010RightCode_x4.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.cbo010RightCode_x4.Location = New System.Drawing.Point(178, 87)
        Me.cbo010RightCode_x4.Name = "cbo010RightCode_x4"
        Me.cbo010RightCode_x4.Size = New System.Drawing.Size(152, 21)
        Me.cbo010RightCode_x4.TabIndex = 3
        '
        'chk010CreateChainageatStart_x5
        '
        Me.chk010CreateChainageatStart_x5.BackColor = System.Drawing.SystemColors.Control
        Me.chk010CreateChainageatStart_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk010CreateChainageatStart_x5.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.chk010CreateChainageatStart_x5.ForeColor = System.Drawing.SystemColors.ControlText
        ' The check boxes align with the input column at x 178, 24 pixels apart, below the two
        ' lists at y 59 and y 87.
        Me.chk010CreateChainageatStart_x5.Location = New System.Drawing.Point(178, 117)
        Me.chk010CreateChainageatStart_x5.Name = "chk010CreateChainageatStart_x5"
        Me.chk010CreateChainageatStart_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk010CreateChainageatStart_x5.Size = New System.Drawing.Size(152, 24)
        Me.chk010CreateChainageatStart_x5.TabIndex = 4
        Me.chk010CreateChainageatStart_x5.Text = "Create Chainage at Start"
        Me.chk010CreateChainageatStart_x5.UseVisualStyleBackColor = False
        '
        'chk010CreateChainageatEnd_x6
        '
        Me.chk010CreateChainageatEnd_x6.BackColor = System.Drawing.SystemColors.Control
        Me.chk010CreateChainageatEnd_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk010CreateChainageatEnd_x6.Font = New Font("Tahoma", 8.25!, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        Me.chk010CreateChainageatEnd_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk010CreateChainageatEnd_x6.Location = New System.Drawing.Point(178, 141)
        Me.chk010CreateChainageatEnd_x6.Name = "chk010CreateChainageatEnd_x6"
        Me.chk010CreateChainageatEnd_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk010CreateChainageatEnd_x6.Size = New System.Drawing.Size(152, 24)
        Me.chk010CreateChainageatEnd_x6.TabIndex = 5
        Me.chk010CreateChainageatEnd_x6.Text = "Create Chainage at End"
        Me.chk010CreateChainageatEnd_x6.UseVisualStyleBackColor = False

        ' Layout resumes without an immediate pass, and the explicit PerformLayout that follows
        ' applies all the pending positions once.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        ' Both picker buttons share the same pointer image, centred on their 22 by 22 face; it is
        ' set after layout resumes because it does not change sizes.
        cmd010StartChainage_x1.BackgroundImage = My.Resources.Resources.pointer
        cmd010StartChainage_x1.BackgroundImageLayout = ImageLayout.Center
        cmd010EndChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        cmd010EndChainage_x2.BackgroundImageLayout = ImageLayout.Center

        '
        'Add Event Handler
        AddHandler txtD010StartChainage_x1.TextChanged, Sub() dataEdit()
        ' The handlers are inline lambdas that are not kept in variables, so RemoveHandler cannot
        ' detach them later; they stay connected for the life of the controls.
        AddHandler cmd010StartChainage_x1.Click, Sub() buttonStartclicked()
        AddHandler txtD010EndChainage_x2.TextChanged, Sub() dataEdit()
        AddHandler cmd010EndChainage_x2.Click, Sub() buttonEndclicked()

        ' Selection changes made from code, for example setting SelectedIndex while loading
        ' values, also reach dataEdit, just like a user pick.
        AddHandler cbo010LeftCode_x3.SelectedIndexChanged, Sub() dataEdit()
        AddHandler cbo010RightCode_x4.SelectedIndexChanged, Sub() dataEdit()
        ' CheckedChanged fires for both checking and unchecking, so every toggle counts as an
        ' edit.
        AddHandler chk010CreateChainageatStart_x5.CheckedChanged, Sub() dataEdit()
        AddHandler chk010CreateChainageatEnd_x6.CheckedChanged, Sub() dataEdit()

    End Sub

    Public WithEvents Panel1 As Panel

    Public WithEvents Label010_x1 As Label

    Public WithEvents txtD010StartChainage_x1 As TextBox

    Public WithEvents cmd010StartChainage_x1 As Button

    Public WithEvents Label010_x2 As Label

    Public WithEvents txtD010EndChainage_x2 As TextBox

    Public WithEvents cmd010EndChainage_x2 As Button

    Public WithEvents Label010_x3 As Label

    Public WithEvents cbo010LeftCode_x3 As ComboBox

    Public WithEvents Label010_x4 As Label

    Public WithEvents cbo010RightCode_x4 As ComboBox

    Public WithEvents chk010CreateChainageatStart_x5 As CheckBox

    Public WithEvents chk010CreateChainageatEnd_x6 As CheckBox

    ''' <summary>
    ''' Nothing is assigned to the result, so the call returns 0, the default value of a Double.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
    End Function

    ''' <summary>
    ''' Reads and replaces the identifier first stored from classID; changing it raises no event.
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

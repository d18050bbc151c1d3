''' <summary>
''' Builds a small entry form for a start and end chainage and four widths inside a panel that the
''' caller supplies. The form does not act on what the user does; it passes that activity back out
''' through the IEditor2 events. The constructor creates labels, text boxes, two pick buttons and a
''' checkbox, places them in fixed rows, and then hooks up their events. Every text or check change
''' goes through dataEdit into dataEditE. Each pick button raises buttonclick with the text box
''' beside it, so a listener knows which field to fill. The controls are public, so the host reads
''' and writes their values directly, and the identifier passed to the constructor is kept for fid.
''' </summary>
Public Class clsEd2Tab21
    Implements torriRia.IEditor2
#Region "interface"
    ''' <summary>
    ''' Carries the text box that belongs to the button that was pressed, not the button itself, so
    ''' one handler can serve both pick buttons and write its result straight into the right field.
    ''' </summary>
    Public Event buttonclick(textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Wired to the start pick button's Click in the constructor, so it sends out the start
    ''' chainage text box.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(Me.txtD019StartChainage_x1)
    End Sub
    ''' <summary>
    ''' Same as the start case, but pairs the end pick button with the end chainage text box.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(Me.txtD019EndChainage_x2)
    End Sub
    ''' <summary>
    ''' One parameterless notification for any edit in the form; listeners cannot tell from it which
    ''' control changed and must read the public controls themselves.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Shared handler for every TextChanged and CheckedChanged in the form. Visual Basic's relaxed
    ''' delegate conversion lets this parameterless Sub be attached to events whose handlers
    ''' normally take sender and e.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub
#End Region
    ''' <summary>
    ''' Inside this constructor the Panel1 parameter shadows the field of the same name, so every
    ''' unqualified Panel1 here acts on the caller's panel. The classID is stored first, before any
    ''' control is built.
    ''' </summary>
    Sub New(Panel1 As System.Windows.Forms.Panel, classID As String)
        _Fid = classID
        Me.Label019_x1 = New System.Windows.Forms.Label()
        Me.txtD019StartChainage_x1 = New System.Windows.Forms.TextBox()
        Me.cmd019StartChainage_x1 = New System.Windows.Forms.Button()
        Me.Label019_x2 = New System.Windows.Forms.Label()
        Me.txtD019EndChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd019EndChainage_x2 = New System.Windows.Forms.Button()
        Me.Label019_x3 = New System.Windows.Forms.Label()
        Me.txtS019LeftWidth_x3 = New System.Windows.Forms.TextBox()
        Me.Label019_x4 = New System.Windows.Forms.Label()
        Me.txtS019RightWidth_x4 = New System.Windows.Forms.TextBox()
        Me.chk019ConstantWidths_x5 = New System.Windows.Forms.CheckBox()
        Me.Label019_x6 = New System.Windows.Forms.Label()
        Me.txtS019EndLeftWidth_x6 = New System.Windows.Forms.TextBox()
        Me.Label019_x7 = New System.Windows.Forms.Label()
        Me.txtS019EndRightWidth_x7 = New System.Windows.Forms.TextBox()
        ' Layout is suspended while the controls are added and positioned, so the panel does not
        ' recalculate its layout after each change. ResumeLayout(False) and PerformLayout at the
        ' end of the block then apply it once.
        Panel1.SuspendLayout()
        '
        'Panel1
        '
        Panel1.Controls.Add(Me.Label019_x1)
        Panel1.Controls.Add(Me.txtD019StartChainage_x1)
        Panel1.Controls.Add(Me.cmd019StartChainage_x1)
        Panel1.Controls.Add(Me.Label019_x2)
        Panel1.Controls.Add(Me.txtD019EndChainage_x2)
        Panel1.Controls.Add(Me.cmd019EndChainage_x2)
        Panel1.Controls.Add(Me.Label019_x3)
        Panel1.Controls.Add(Me.txtS019LeftWidth_x3)
        Panel1.Controls.Add(Me.Label019_x4)
        Panel1.Controls.Add(Me.txtS019RightWidth_x4)
        Panel1.Controls.Add(Me.chk019ConstantWidths_x5)
        Panel1.Controls.Add(Me.Label019_x6)
        Panel1.Controls.Add(Me.txtS019EndLeftWidth_x6)
        Panel1.Controls.Add(Me.Label019_x7)
        Panel1.Controls.Add(Me.txtS019EndRightWidth_x7)
        ' These lines overwrite whatever the caller set on its own panel: it is moved to (20,
        ' 106), resized to 470 by 231, renamed, padded and given TabIndex 1. A host that needs a
        ' different placement must change it after construction.
        Panel1.Location = New System.Drawing.Point(20, 106)
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        '
        'Label019_x1
        '
        Me.Label019_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label019_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label019_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label019_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' The rows are 24 pixels apart, at y = 11, 35, 59, 83, then 106 for the checkbox, 131 and
        ' 155. Labels span x 18 to 170, text boxes x 178 to 330, and pick buttons start at 336,
        ' leaving gaps of 8 and 6 pixels.
        Me.Label019_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label019_x1.Name = "Label019_x1"
        Me.Label019_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label019_x1.Size = New System.Drawing.Size(152, 24)
        ' Labels carry TabIndex values of 9 and above, while the inputs run 0 to 8 in row order.
        ' Tabbing therefore goes through the editable controls top to bottom before it reaches any
        ' label.
        Me.Label019_x1.TabIndex = 9
        ' Only the two chainage labels take their text from zdat.variableItems.returnString; the
        ' width labels and the checkbox use fixed literal text.
        Me.Label019_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD019StartChainage_x1
        '
        Me.txtD019StartChainage_x1.AcceptsReturn = True
        Me.txtD019StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtD019StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD019StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD019StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD019StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' A MaxLength of 0 removes the text box's own length limit, so input is not blocked. The
        ' same setting is used on every text box.
        Me.txtD019StartChainage_x1.MaxLength = 0
        Me.txtD019StartChainage_x1.Name = "txtD019StartChainage_x1"
        Me.txtD019StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD019StartChainage_x1.Size = New System.Drawing.Size(152, 21)
        ' The start chainage field is first in the tab order, with its pick button right after it
        ' at index 1.
        Me.txtD019StartChainage_x1.TabIndex = 0
        '
        'cmd019StartChainage_x1
        '
        Me.cmd019StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        Me.cmd019StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd019StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd019StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd019StartChainage_x1.Location = New System.Drawing.Point(336, 11)
        Me.cmd019StartChainage_x1.Name = "cmd019StartChainage_x1"
        Me.cmd019StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd019StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        Me.cmd019StartChainage_x1.TabIndex = 1
        ' With UseVisualStyleBackColor off, the SystemColors.Control back colour set above is used
        ' instead of the visual-style button colour.
        Me.cmd019StartChainage_x1.UseVisualStyleBackColor = False
        '
        'Label019_x2
        '
        Me.Label019_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label019_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label019_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label019_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label019_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label019_x2.Name = "Label019_x2"
        Me.Label019_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label019_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label019_x2.TabIndex = 14
        Me.Label019_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD019EndChainage_x2
        '
        Me.txtD019EndChainage_x2.AcceptsReturn = True
        Me.txtD019EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD019EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD019EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD019EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD019EndChainage_x2.Location = New System.Drawing.Point(178, 35)
        Me.txtD019EndChainage_x2.MaxLength = 0
        Me.txtD019EndChainage_x2.Name = "txtD019EndChainage_x2"
        Me.txtD019EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD019EndChainage_x2.Size = New System.Drawing.Size(152, 21)
        ' The end chainage pair continues the tab sequence at 2 and 3, so the pick buttons sit in
        ' the tab order between their fields.
        Me.txtD019EndChainage_x2.TabIndex = 2
        '
        'cmd019EndChainage_x2
        '
        Me.cmd019EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd019EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd019EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd019EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd019EndChainage_x2.Location = New System.Drawing.Point(336, 35)
        Me.cmd019EndChainage_x2.Name = "cmd019EndChainage_x2"
        Me.cmd019EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd019EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd019EndChainage_x2.TabIndex = 3
        Me.cmd019EndChainage_x2.UseVisualStyleBackColor = False
        '
        'Label019_x3
        '
        Me.Label019_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label019_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label019_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label019_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label019_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label019_x3.Name = "Label019_x3"
        Me.Label019_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label019_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label019_x3.TabIndex = 18
        ' This label and the other width and checkbox labels are plain literals, unlike the
        ' chainage labels above.
        Me.Label019_x3.Text = "Left Width"
        '
        'txtS019LeftWidth_x3
        '
        Me.txtS019LeftWidth_x3.AcceptsReturn = True
        Me.txtS019LeftWidth_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtS019LeftWidth_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS019LeftWidth_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS019LeftWidth_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS019LeftWidth_x3.Location = New System.Drawing.Point(178, 59)
        Me.txtS019LeftWidth_x3.MaxLength = 0
        Me.txtS019LeftWidth_x3.Name = "txtS019LeftWidth_x3"
        Me.txtS019LeftWidth_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS019LeftWidth_x3.Size = New System.Drawing.Size(152, 21)
        Me.txtS019LeftWidth_x3.TabIndex = 4
        '
        'Label019_x4
        '
        Me.Label019_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label019_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label019_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label019_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label019_x4.Location = New System.Drawing.Point(18, 83)
        Me.Label019_x4.Name = "Label019_x4"
        Me.Label019_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label019_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label019_x4.TabIndex = 20
        Me.Label019_x4.Text = "Right Width"
        '
        'txtS019RightWidth_x4
        '
        Me.txtS019RightWidth_x4.AcceptsReturn = True
        Me.txtS019RightWidth_x4.BackColor = System.Drawing.SystemColors.Window
        Me.txtS019RightWidth_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS019RightWidth_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS019RightWidth_x4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS019RightWidth_x4.Location = New System.Drawing.Point(178, 83)
        Me.txtS019RightWidth_x4.MaxLength = 0
        Me.txtS019RightWidth_x4.Name = "txtS019RightWidth_x4"
        Me.txtS019RightWidth_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS019RightWidth_x4.Size = New System.Drawing.Size(152, 21)
        Me.txtS019RightWidth_x4.TabIndex = 5
        '
        'chk019ConstantWidths_x5
        '
        Me.chk019ConstantWidths_x5.BackColor = System.Drawing.SystemColors.Control
        Me.chk019ConstantWidths_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk019ConstantWidths_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk019ConstantWidths_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk019ConstantWidths_x5.Location = New System.Drawing.Point(176, 106)
        Me.chk019ConstantWidths_x5.Name = "chk019ConstantWidths_x5"
        Me.chk019ConstantWidths_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk019ConstantWidths_x5.Size = New System.Drawing.Size(152, 24)
        Me.chk019ConstantWidths_x5.TabIndex = 6
        ' The checkbox's own Text serves as its caption, so it has no separate label. Its
        ' CheckedChanged event is routed to dataEdit like the text boxes.
        Me.chk019ConstantWidths_x5.Text = "Constant Widths"
        Me.chk019ConstantWidths_x5.UseVisualStyleBackColor = False
        '
        'Label019_x6
        '
        Me.Label019_x6.BackColor = System.Drawing.SystemColors.Control
        Me.Label019_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label019_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label019_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label019_x6.Location = New System.Drawing.Point(18, 131)
        Me.Label019_x6.Name = "Label019_x6"
        Me.Label019_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label019_x6.Size = New System.Drawing.Size(152, 24)
        Me.Label019_x6.TabIndex = 22
        Me.Label019_x6.Text = "End Left Width"
        '
        'txtS019EndLeftWidth_x6
        '
        Me.txtS019EndLeftWidth_x6.AcceptsReturn = True
        Me.txtS019EndLeftWidth_x6.BackColor = System.Drawing.SystemColors.Window
        Me.txtS019EndLeftWidth_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS019EndLeftWidth_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS019EndLeftWidth_x6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS019EndLeftWidth_x6.Location = New System.Drawing.Point(178, 131)
        Me.txtS019EndLeftWidth_x6.MaxLength = 0
        Me.txtS019EndLeftWidth_x6.Name = "txtS019EndLeftWidth_x6"
        Me.txtS019EndLeftWidth_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS019EndLeftWidth_x6.Size = New System.Drawing.Size(152, 21)
        Me.txtS019EndLeftWidth_x6.TabIndex = 7
        '
        'Label019_x7
        '
        Me.Label019_x7.BackColor = System.Drawing.SystemColors.Control
        Me.Label019_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label019_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label019_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label019_x7.Location = New System.Drawing.Point(18, 155)
        Me.Label019_x7.Name = "Label019_x7"
        Me.Label019_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label019_x7.Size = New System.Drawing.Size(152, 24)
        Me.Label019_x7.TabIndex = 23
        Me.Label019_x7.Text = "End Right Width"
        '
        'txtS019EndRightWidth_x7
        '
        Me.txtS019EndRightWidth_x7.AcceptsReturn = True
        Me.txtS019EndRightWidth_x7.BackColor = System.Drawing.SystemColors.Window
        Me.txtS019EndRightWidth_x7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS019EndRightWidth_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS019EndRightWidth_x7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS019EndRightWidth_x7.Location = New System.Drawing.Point(178, 155)
        Me.txtS019EndRightWidth_x7.MaxLength = 0
        Me.txtS019EndRightWidth_x7.Name = "txtS019EndRightWidth_x7"
        Me.txtS019EndRightWidth_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS019EndRightWidth_x7.Size = New System.Drawing.Size(152, 21)
        Me.txtS019EndRightWidth_x7.TabIndex = 8
        ' ResumeLayout(False) ends the suspension without an immediate layout pass. PerformLayout
        ' then runs one pass over all the controls just added.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()

        '
        'cmd019StartChainage_x1
        '
        Me.cmd019StartChainage_x1.BackgroundImage = Global.torriRia.My.Resources.Resources.pointer
        Me.cmd019StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        '
        'cmd019EndChainage_x2
        '
        Me.cmd019EndChainage_x2.BackgroundImage = Global.torriRia.My.Resources.Resources.pointer
        Me.cmd019EndChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        ' Handlers are attached only after every property is set. Any Text or Checked value
        ' assigned before these lines raises no dataEditE, but values a host assigns later will
        ' fire it, once per changed control.
        AddHandler txtD019StartChainage_x1.TextChanged, AddressOf dataEdit
        ' Button Click goes to buttonStartclicked, which raises buttonclick with the start
        ' chainage text box.
        AddHandler cmd019StartChainage_x1.Click, AddressOf buttonStartclicked
        AddHandler txtD019EndChainage_x2.TextChanged, AddressOf dataEdit
        ' The end pick button is wired the same way, through buttonEndclicked, so it raises
        ' buttonclick with the end chainage text box.
        AddHandler cmd019EndChainage_x2.Click, AddressOf buttonEndclicked
        AddHandler txtS019LeftWidth_x3.TextChanged, AddressOf dataEdit
        AddHandler txtS019RightWidth_x4.TextChanged, AddressOf dataEdit
        ' The checkbox joins the same edit notification, through CheckedChanged rather than
        ' TextChanged.
        AddHandler chk019ConstantWidths_x5.CheckedChanged, AddressOf dataEdit
        AddHandler txtS019EndLeftWidth_x6.TextChanged, AddressOf dataEdit
        AddHandler txtS019EndRightWidth_x7.TextChanged, AddressOf dataEdit
    End Sub
#Region "form components >>"
    ''' <summary>
    ''' These fields are public so the host can read and set values directly. They are declared
    ''' WithEvents, but all event wiring is done in the constructor with AddHandler.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label019_x1 As System.Windows.Forms.Label
    Public WithEvents txtD019StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd019StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents Label019_x2 As System.Windows.Forms.Label
    Public WithEvents txtD019EndChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd019EndChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label019_x3 As System.Windows.Forms.Label
    Public WithEvents txtS019LeftWidth_x3 As System.Windows.Forms.TextBox
    Public WithEvents Label019_x4 As System.Windows.Forms.Label
    Public WithEvents txtS019RightWidth_x4 As System.Windows.Forms.TextBox
    Public WithEvents chk019ConstantWidths_x5 As System.Windows.Forms.CheckBox
    Public WithEvents Label019_x6 As System.Windows.Forms.Label
    Public WithEvents txtS019EndLeftWidth_x6 As System.Windows.Forms.TextBox
    Public WithEvents Label019_x7 As System.Windows.Forms.Label
    Public WithEvents txtS019EndRightWidth_x7 As System.Windows.Forms.TextBox
#End Region
    ''' <summary>
    ''' Satisfies the IEditor2 member, and its body is empty, so in Visual Basic the call returns
    ''' the default Double value of 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
    End Function
    ''' <summary>
    ''' Set from classID in the constructor and changed afterwards only through fid.
    ''' </summary>
    Dim _Fid As String
    ''' <summary>
    ''' Exposes the identifier given at construction. The setter replaces it without touching any
    ''' control.
    ''' </summary>
    Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            _Fid = value
        End Set
    End Property
End Class

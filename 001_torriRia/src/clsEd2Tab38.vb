''' <summary>
''' Builds a fixed form of thirteen WinForms controls inside a panel supplied by the caller, and
''' reports user activity through the two IEditor2 events. The constructor creates the controls,
''' adds them to the host panel, and gives each one a hard-coded position and style. Only after that
''' does it attach the event handlers. Edits to the chainage, template, depth, link and merge inputs
''' all pass through dataEdit into the single dataEditE event. Each of the two pointer buttons
''' raises buttonclick and passes the text box it sits beside. The identifier passed to the
''' constructor is stored privately and exposed through fid.
''' </summary>
Public Class clsEd2Tab38
    Implements IEditor2
    ''' <summary>
    ''' Backing store for fid, seeded from classID in the constructor; the rest of the class never
    ''' reads or changes it except through the property.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' The caller must pass a live panel, because every control goes into it and its own font,
    ''' position, size, name and tab index are overwritten here; classID is stored as given, with no
    ''' check for Nothing or an empty value.
    ''' </summary>
    Public Sub New(ByVal Panel1 As System.Windows.Forms.Panel, classID As String)
        MyBase.New()
        _Fid = classID
        Me.Label036_x1 = New System.Windows.Forms.Label()
        Me.txtD036StartChainage_x1 = New System.Windows.Forms.TextBox()
        Me.cmd036StartChainage_x1 = New System.Windows.Forms.Button()
        Me.Label036_x2 = New System.Windows.Forms.Label()
        Me.txtD036EndChainage_x2 = New System.Windows.Forms.TextBox()
        Me.cmd036EndChainage_x2 = New System.Windows.Forms.Button()
        Me.Label036_x3 = New System.Windows.Forms.Label()
        Me.cbo036TemplateName_x3 = New System.Windows.Forms.ComboBox()
        Me.Label036_x4 = New System.Windows.Forms.Label()
        Me.txtS036Depth_x4 = New System.Windows.Forms.TextBox()
        Me.chk036LeftLink_x5 = New System.Windows.Forms.CheckBox()
        Me.chk036RightLink_x6 = New System.Windows.Forms.CheckBox()
        Me.chk036Merge_x7 = New System.Windows.Forms.CheckBox()
        ' Layout is suspended while the panel gets thirteen children and its size changes, so the
        ' panel does not reflow after every single property assignment.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Me.Label036_x1)
        Panel1.Controls.Add(Me.txtD036StartChainage_x1)
        Panel1.Controls.Add(Me.cmd036StartChainage_x1)
        Panel1.Controls.Add(Me.Label036_x2)
        Panel1.Controls.Add(Me.txtD036EndChainage_x2)
        Panel1.Controls.Add(Me.cmd036EndChainage_x2)
        Panel1.Controls.Add(Me.Label036_x3)
        Panel1.Controls.Add(Me.cbo036TemplateName_x3)
        Panel1.Controls.Add(Me.Label036_x4)
        Panel1.Controls.Add(Me.txtS036Depth_x4)
        Panel1.Controls.Add(Me.chk036LeftLink_x5)
        Panel1.Controls.Add(Me.chk036RightLink_x6)
        Panel1.Controls.Add(Me.chk036Merge_x7)
        ' These panel settings replace whatever the caller gave the panel, so changing the host
        ' form's panel has no effect on these values once the constructor has run.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(26, 106)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        Me.Label036_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label036_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label036_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label036_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Controls follow a three-column grid: labels at x 18 and 152 wide (ending at 170), inputs
        ' at x 178, and pointer buttons at x 336. For example, a start text box 152 wide ends at
        ' 330, which leaves a 6-pixel gap before its button.
        Me.Label036_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label036_x1.Name = "Label036_x1"
        Me.Label036_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label036_x1.Size = New System.Drawing.Size(152, 24)
        Me.Label036_x1.TabIndex = 8
        ' Unlike the Template Name and Depth labels, which use fixed literals, this caption comes
        ' from modPublics.zdat.variableItems.returnString, called with a number and a default
        ' text.
        Me.Label036_x1.Text = modPublics.zdat.variableItems.returnString(85, "Start Chainage")
        Me.txtD036StartChainage_x1.AcceptsReturn = True
        Me.txtD036StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        Me.txtD036StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD036StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD036StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD036StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' On a WinForms TextBox a MaxLength of 0 removes the usual length cap rather than blocking
        ' input, so any length of chainage text is accepted here.
        Me.txtD036StartChainage_x1.MaxLength = 0
        Me.txtD036StartChainage_x1.Name = "txtD036StartChainage_x1"
        Me.txtD036StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD036StartChainage_x1.Size = New System.Drawing.Size(152, 21)
        ' The tab order does not follow screen order. The values run 9 for start text, 10 for end
        ' text, 11 for the start button, 12 for the combo, 14 for depth, then 15 for the end
        ' button, so Tab moves from the start chainage box to the end chainage box before it
        ' reaches either pointer button.
        Me.txtD036StartChainage_x1.TabIndex = 9
        Me.cmd036StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        Me.cmd036StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd036StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd036StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd036StartChainage_x1.Location = New System.Drawing.Point(336, 11)
        Me.cmd036StartChainage_x1.Name = "cmd036StartChainage_x1"
        Me.cmd036StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd036StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        Me.cmd036StartChainage_x1.TabIndex = 11
        ' Turning off visual-style back colour lets the explicit Control BackColor apply, and the
        ' centred image set after layout stays visible on this text-free 22-by-22 button.
        Me.cmd036StartChainage_x1.UseVisualStyleBackColor = False
        Me.Label036_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label036_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label036_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label036_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label036_x2.Location = New System.Drawing.Point(18, 35)
        Me.Label036_x2.Name = "Label036_x2"
        Me.Label036_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label036_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label036_x2.TabIndex = 13
        Me.Label036_x2.Text = modPublics.zdat.variableItems.returnString(97, "End Chainage")
        Me.txtD036EndChainage_x2.AcceptsReturn = True
        Me.txtD036EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD036EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD036EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD036EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD036EndChainage_x2.Location = New System.Drawing.Point(178, 35)
        Me.txtD036EndChainage_x2.MaxLength = 0
        Me.txtD036EndChainage_x2.Name = "txtD036EndChainage_x2"
        Me.txtD036EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD036EndChainage_x2.Size = New System.Drawing.Size(152, 21)
        Me.txtD036EndChainage_x2.TabIndex = 10
        Me.cmd036EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd036EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd036EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd036EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd036EndChainage_x2.Location = New System.Drawing.Point(336, 35)
        Me.cmd036EndChainage_x2.Name = "cmd036EndChainage_x2"
        Me.cmd036EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd036EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        Me.cmd036EndChainage_x2.TabIndex = 15
        Me.cmd036EndChainage_x2.UseVisualStyleBackColor = False
        Me.Label036_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label036_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label036_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label036_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label036_x3.Location = New System.Drawing.Point(18, 59)
        Me.Label036_x3.Name = "Label036_x3"
        Me.Label036_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label036_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label036_x3.TabIndex = 17
        ' The literal caption keeps this label the same whatever returnString yields for the
        ' chainage labels.
        Me.Label036_x3.Text = "Template Name"
        ' DropDownList lets the user choose only from listed items, and the constructor adds none,
        ' so the list starts empty and SelectedIndexChanged can only fire once items have been
        ' added to it.
        Me.cbo036TemplateName_x3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo036TemplateName_x3.Location = New System.Drawing.Point(178, 59)
        Me.cbo036TemplateName_x3.Name = "cbo036TemplateName_x3"
        ' At 218 wide from x 178, the combo reaches 396 and covers the column where the pointer
        ' buttons sit on the rows above.
        Me.cbo036TemplateName_x3.Size = New System.Drawing.Size(218, 21)
        Me.cbo036TemplateName_x3.TabIndex = 12
        Me.Label036_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label036_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label036_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label036_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label036_x4.Location = New System.Drawing.Point(18, 86)
        Me.Label036_x4.Name = "Label036_x4"
        Me.Label036_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label036_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label036_x4.TabIndex = 19
        Me.Label036_x4.Text = "Depth"
        Me.txtS036Depth_x4.AcceptsReturn = True
        Me.txtS036Depth_x4.BackColor = System.Drawing.SystemColors.Window
        Me.txtS036Depth_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtS036Depth_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtS036Depth_x4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtS036Depth_x4.Location = New System.Drawing.Point(178, 86)
        Me.txtS036Depth_x4.MaxLength = 0
        Me.txtS036Depth_x4.Name = "txtS036Depth_x4"
        Me.txtS036Depth_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtS036Depth_x4.Size = New System.Drawing.Size(152, 21)
        Me.txtS036Depth_x4.TabIndex = 14
        Me.chk036LeftLink_x5.BackColor = System.Drawing.SystemColors.Control
        Me.chk036LeftLink_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk036LeftLink_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk036LeftLink_x5.ForeColor = System.Drawing.SystemColors.ControlText
        ' The three check boxes have no separate label and share the input column, stacked 24
        ' pixels apart at y 113, 137 and 161.
        Me.chk036LeftLink_x5.Location = New System.Drawing.Point(178, 113)
        Me.chk036LeftLink_x5.Name = "chk036LeftLink_x5"
        Me.chk036LeftLink_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk036LeftLink_x5.Size = New System.Drawing.Size(152, 24)
        Me.chk036LeftLink_x5.TabIndex = 16
        Me.chk036LeftLink_x5.Text = "Left Link"
        Me.chk036LeftLink_x5.UseVisualStyleBackColor = False
        Me.chk036RightLink_x6.BackColor = System.Drawing.SystemColors.Control
        Me.chk036RightLink_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk036RightLink_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk036RightLink_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk036RightLink_x6.Location = New System.Drawing.Point(178, 137)
        Me.chk036RightLink_x6.Name = "chk036RightLink_x6"
        Me.chk036RightLink_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk036RightLink_x6.Size = New System.Drawing.Size(152, 24)
        Me.chk036RightLink_x6.TabIndex = 18
        Me.chk036RightLink_x6.Text = "Right Link"
        Me.chk036RightLink_x6.UseVisualStyleBackColor = False
        Me.chk036Merge_x7.BackColor = System.Drawing.SystemColors.Control
        Me.chk036Merge_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk036Merge_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk036Merge_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk036Merge_x7.Location = New System.Drawing.Point(178, 161)
        Me.chk036Merge_x7.Name = "chk036Merge_x7"
        Me.chk036Merge_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk036Merge_x7.Size = New System.Drawing.Size(152, 24)
        Me.chk036Merge_x7.TabIndex = 20
        Me.chk036Merge_x7.Text = "Merge"
        Me.chk036Merge_x7.UseVisualStyleBackColor = False
        ' ResumeLayout(False) lifts the suspension without forcing a layout pass, and
        ' PerformLayout then runs exactly one pass over the finished set of controls.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Both pointer buttons get the same resource image centred on them, so the caption-less
        ' buttons differ only by their row and by the text box they pass on.
        Me.cmd036StartChainage_x1.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd036StartChainage_x1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd036EndChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd036EndChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        ' Handlers are attached only after all properties are set, so none of the setup
        ' assignments can raise dataEditE. Parameterless subs such as dataEdit and
        ' buttonStartclicked are bound through Visual Basic's relaxed delegate conversion, which
        ' drops the sender and event arguments.
        AddHandler txtD036StartChainage_x1.TextChanged, AddressOf Me.dataEdit
        AddHandler cmd036StartChainage_x1.Click, AddressOf Me.buttonStartclicked
        AddHandler txtD036EndChainage_x2.TextChanged, AddressOf Me.dataEdit
        AddHandler cmd036EndChainage_x2.Click, AddressOf Me.buttonEndclicked
        AddHandler cbo036TemplateName_x3.SelectedIndexChanged, AddressOf Me.dataEdit
        AddHandler txtS036Depth_x4.TextChanged, AddressOf Me.dataEdit
        AddHandler chk036LeftLink_x5.CheckedChanged, AddressOf Me.dataEdit
        AddHandler chk036RightLink_x6.CheckedChanged, AddressOf Me.dataEdit
        AddHandler chk036Merge_x7.CheckedChanged, AddressOf Me.dataEdit

    End Sub
    ' An EventHandler delegate to capture any data edits.
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Carries the TextBox object itself rather than its text, so a subscriber can read or write
    ''' the very box next to the button that was pressed.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Runs when the start pointer button is clicked and forwards the start chainage box through
    ''' buttonclick; any subscriber's changes to its text then raise dataEditE through that box's
    ''' TextChanged handler.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(Me.txtD036StartChainage_x1)
    End Sub
    ''' <summary>
    ''' Mirror of the start handler for the end pointer button, passing the end chainage box
    ''' instead.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(Me.txtD036EndChainage_x2)
    End Sub
    ''' <summary>
    ''' Shared target for all seven input controls' change events; the raised event carries no
    ''' arguments, so a listener learns that something changed but not which control or what value.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub

    ''' <summary>
    ''' The constructor's parameter has the same name and shadows this field, so the constructor's
    ''' work goes to the passed panel and never assigns this field.
    ''' </summary>
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label036_x1 As System.Windows.Forms.Label
    ''' <summary>
    ''' The controls are public fields, so outside code reads their values directly; assigning a new
    ''' control to one of them detaches it from the AddHandler wiring done in the constructor.
    ''' </summary>
    Public WithEvents txtD036StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd036StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents Label036_x2 As System.Windows.Forms.Label
    Public WithEvents txtD036EndChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd036EndChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label036_x3 As System.Windows.Forms.Label
    Public WithEvents cbo036TemplateName_x3 As System.Windows.Forms.ComboBox
    Public WithEvents Label036_x4 As System.Windows.Forms.Label
    Public WithEvents txtS036Depth_x4 As System.Windows.Forms.TextBox
    Public WithEvents chk036LeftLink_x5 As System.Windows.Forms.CheckBox
    Public WithEvents chk036RightLink_x6 As System.Windows.Forms.CheckBox
    Public WithEvents chk036Merge_x7 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' With an empty body, Visual Basic returns the Double default, so every call yields 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function
    ''' <summary>
    ''' Exposes the identifier taken from classID; the getter returns it unchanged and nothing in
    ''' the class depends on its value.
    ''' </summary>
    Public Property fid As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(value As String)
            ' Replaces the identifier with no validation, so Nothing or any string is accepted and
            ' no event is raised.
            _Fid = value
        End Set
    End Property
End Class

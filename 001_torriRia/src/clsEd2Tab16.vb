''' <summary>
''' Builds a form section for a start and end chainage, with pick buttons, drop-down lists, a
''' new-code and an offset text box, and two check boxes, inside a panel the caller passes in, and
''' reports user activity through the IEditor2 events. Every text, selection or check change goes
''' through dataEdit, which raises dataEditE with no data, so listeners must read the public control
''' fields themselves. The two small buttons raise buttonclick with their matching chainage text
''' box, so a listener can write a value straight into it. The constructor must finish building and
''' styling the controls before it attaches handlers. An identifier string passed at construction is
''' kept and exposed through fid.
''' </summary>
Public Class clsEd2Tab16
    Implements IEditor2
    ''' <summary>
    ''' Holds the classID given to the constructor; fid reads and replaces it with no checks, so it
    ''' can be Nothing or empty.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' The argument is the text box paired with the pressed pick button, so the handler can fill
    ''' that box without knowing which button fired.
    ''' </summary>
    Public Event buttonclick(textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Has no arguments; a listener learns only that some input changed, not which one or its new
    ''' value.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE
    ''' <summary>
    ''' Attached to the start pick button's Click. VB's relaxed delegate conversion allows this
    ''' parameterless Sub to handle an EventHandler event.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        ' The start chainage text box goes out with the event, so a value the listener writes
        ' there raises TextChanged and so also dataEditE.
        RaiseEvent buttonclick(txtD014StartChainage_x1)
    End Sub
    ''' <summary>
    ''' Same pattern as buttonStartclicked, but hands out the end chainage text box.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD014EndChainage_x2)
    End Sub
    ''' <summary>
    ''' Single sink for ten change events: both chainage boxes, the new-code and offset boxes, four
    ''' combo boxes and two check boxes. WinForms raises TextChanged, SelectedIndexChanged and
    ''' CheckedChanged for code changes as well as user edits, so loading values into these controls
    ''' also raises dataEditE.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub
    ''' <summary>
    ''' Works in four stages: create the twenty controls, add them to the panel while layout is
    ''' suspended, set each control's geometry and text, then set button images and attach handlers.
    ''' Attaching handlers last means none of the property assignments above can raise dataEditE
    ''' during construction.
    ''' </summary>
    Public Sub New(Panel1 As Panel, classID As String)
        ' Stored before any control exists, so fid is already set when the first event can fire.
        _Fid = classID
        Label014_x1 = New Label()
        txtD014StartChainage_x1 = New TextBox()
        cmd014StartChainage_x1 = New Button()
        Label014_x2 = New Label()
        txtD014EndChainage_x2 = New TextBox()
        cmd014EndChainage_x2 = New Button()
        Label014_x3 = New Label()
        cbo014BeforeAfter_x3 = New ComboBox()
        Label014_x4 = New Label()
        cbo014Code_x4 = New ComboBox()
        Label014_x5 = New Label()
        txtS014NewCode_x5 = New TextBox()
        Label014_x6 = New Label()
        cbo014Method_x6 = New ComboBox()
        Label014_x7 = New Label()
        txtS014Offset_x7 = New TextBox()
        Label014_x8 = New Label()
        cbo014Alignment_x8 = New ComboBox()
        chk014CreateChainageatStart_x9 = New CheckBox()
        chk014CreateChainageatEnd_x10 = New CheckBox()
        ' Suspends layout so that adding twenty controls and then setting their sizes and
        ' positions triggers one layout pass instead of one per change.
        Panel1.SuspendLayout()
        Panel1.Controls.Add(Label014_x1)
        Panel1.Controls.Add(txtD014StartChainage_x1)
        Panel1.Controls.Add(cmd014StartChainage_x1)
        Panel1.Controls.Add(Label014_x2)
        Panel1.Controls.Add(txtD014EndChainage_x2)
        Panel1.Controls.Add(cmd014EndChainage_x2)
        Panel1.Controls.Add(Label014_x3)
        Panel1.Controls.Add(cbo014BeforeAfter_x3)
        Panel1.Controls.Add(Label014_x4)
        Panel1.Controls.Add(cbo014Code_x4)
        Panel1.Controls.Add(Label014_x5)
        Panel1.Controls.Add(txtS014NewCode_x5)
        Panel1.Controls.Add(Label014_x6)
        Panel1.Controls.Add(cbo014Method_x6)
        Panel1.Controls.Add(Label014_x7)
        Panel1.Controls.Add(txtS014Offset_x7)
        Panel1.Controls.Add(Label014_x8)
        Panel1.Controls.Add(cbo014Alignment_x8)
        Panel1.Controls.Add(chk014CreateChainageatStart_x9)
        Panel1.Controls.Add(chk014CreateChainageatEnd_x10)
        ' The constructor positions and sizes the caller's panel itself. Its 270 height covers the
        ' lowest control, the end check box, whose top is 242 and height 24, giving a bottom edge
        ' at 266.
        Panel1.Location = New Point(69, 112)
        Panel1.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Panel1.Name = "Panel1"
        Panel1.Padding = New Padding(5)
        Panel1.Size = New Size(470, 270)
        Panel1.TabIndex = 1
        Label014_x1.BackColor = SystemColors.Control
        Label014_x1.Cursor = Cursors.Default
        Label014_x1.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label014_x1.ForeColor = SystemColors.ControlText
        ' Rows share three columns: captions at x 18, 152 wide, ending at 170; inputs at x 178,
        ' 192 wide, ending at 370; pick buttons at x 376, 22 wide, ending at 398. Row tops run 11,
        ' 35, 59, 86, 113, 137, 164, 188, so the spacing is 24 or 27 rather than fixed.
        Label014_x1.Location = New Point(18, 11)
        Label014_x1.Name = "Label014_x1"
        Label014_x1.RightToLeft = RightToLeft.No
        Label014_x1.Size = New Size(152, 24)
        ' Labels cannot take focus, so their TabIndex values do not affect navigation. The
        ' focusable controls are numbered 0 to 11 top to bottom, with each pick button directly
        ' after its text box.
        Label014_x1.TabIndex = 11
        ' Only the two chainage captions come from zdat.variableItems.returnString, called with a
        ' number and an English string. The other captions in this class are fixed English text.
        Label014_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        txtD014StartChainage_x1.AcceptsReturn = True
        txtD014StartChainage_x1.BackColor = SystemColors.Window
        txtD014StartChainage_x1.Cursor = Cursors.IBeam
        txtD014StartChainage_x1.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtD014StartChainage_x1.ForeColor = SystemColors.WindowText
        txtD014StartChainage_x1.Location = New Point(178, 11)
        ' In WinForms a TextBox MaxLength of 0 sets no fixed character limit, so any length of
        ' chainage text is accepted here.
        txtD014StartChainage_x1.MaxLength = 0
        txtD014StartChainage_x1.Name = "txtD014StartChainage_x1"
        txtD014StartChainage_x1.RightToLeft = RightToLeft.No
        txtD014StartChainage_x1.Size = New Size(192, 21)
        ' Tab order starts in this box, so focus lands on the start chainage when the panel first
        ' gets focus.
        txtD014StartChainage_x1.TabIndex = 0
        cmd014StartChainage_x1.BackColor = SystemColors.Control
        cmd014StartChainage_x1.Cursor = Cursors.Default
        cmd014StartChainage_x1.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        cmd014StartChainage_x1.ForeColor = SystemColors.ControlText
        cmd014StartChainage_x1.Location = New Point(376, 10)
        cmd014StartChainage_x1.Name = "cmd014StartChainage_x1"
        cmd014StartChainage_x1.RightToLeft = RightToLeft.No
        cmd014StartChainage_x1.Size = New Size(22, 22)
        cmd014StartChainage_x1.TabIndex = 1
        cmd014StartChainage_x1.UseVisualStyleBackColor = False
        Label014_x2.BackColor = SystemColors.Control
        Label014_x2.Cursor = Cursors.Default
        Label014_x2.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label014_x2.ForeColor = SystemColors.ControlText
        Label014_x2.Location = New Point(18, 35)
        Label014_x2.Name = "Label014_x2"
        Label014_x2.RightToLeft = RightToLeft.No
        Label014_x2.Size = New Size(152, 24)
        Label014_x2.TabIndex = 16
        Label014_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
        txtD014EndChainage_x2.AcceptsReturn = True
        txtD014EndChainage_x2.BackColor = SystemColors.Window
        txtD014EndChainage_x2.Cursor = Cursors.IBeam
        txtD014EndChainage_x2.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtD014EndChainage_x2.ForeColor = SystemColors.WindowText
        txtD014EndChainage_x2.Location = New Point(178, 35)
        txtD014EndChainage_x2.MaxLength = 0
        txtD014EndChainage_x2.Name = "txtD014EndChainage_x2"
        txtD014EndChainage_x2.RightToLeft = RightToLeft.No
        txtD014EndChainage_x2.Size = New Size(192, 21)
        txtD014EndChainage_x2.TabIndex = 2
        cmd014EndChainage_x2.BackColor = SystemColors.Control
        cmd014EndChainage_x2.Cursor = Cursors.Default
        cmd014EndChainage_x2.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        cmd014EndChainage_x2.ForeColor = SystemColors.ControlText
        cmd014EndChainage_x2.Location = New Point(376, 34)
        cmd014EndChainage_x2.Name = "cmd014EndChainage_x2"
        cmd014EndChainage_x2.RightToLeft = RightToLeft.No
        cmd014EndChainage_x2.Size = New Size(22, 22)
        cmd014EndChainage_x2.TabIndex = 3
        cmd014EndChainage_x2.UseVisualStyleBackColor = False
        Label014_x3.BackColor = SystemColors.Control
        Label014_x3.Cursor = Cursors.Default
        Label014_x3.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label014_x3.ForeColor = SystemColors.ControlText
        Label014_x3.Location = New Point(18, 59)
        Label014_x3.Name = "Label014_x3"
        Label014_x3.RightToLeft = RightToLeft.No
        Label014_x3.Size = New Size(152, 24)
        Label014_x3.TabIndex = 20
        Label014_x3.Text = "Before/After"
        ' DropDownList lets the user only pick an existing item. This class adds no items to any
        ' of the four lists, so they stay empty until items are added through the public fields.
        cbo014BeforeAfter_x3.DropDownStyle = ComboBoxStyle.DropDownList
        cbo014BeforeAfter_x3.Location = New Point(178, 59)
        cbo014BeforeAfter_x3.Name = "cbo014BeforeAfter_x3"
        cbo014BeforeAfter_x3.Size = New Size(192, 21)
        cbo014BeforeAfter_x3.TabIndex = 4
        Label014_x4.BackColor = SystemColors.Control
        Label014_x4.Cursor = Cursors.Default
        Label014_x4.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label014_x4.ForeColor = SystemColors.ControlText
        Label014_x4.Location = New Point(18, 86)
        Label014_x4.Name = "Label014_x4"
        Label014_x4.RightToLeft = RightToLeft.No
        Label014_x4.Size = New Size(152, 24)
        Label014_x4.TabIndex = 22
        ' Unlike the chainage captions, this and the following captions are fixed strings and do
        ' not go through returnString.
        Label014_x4.Text = "Code"
        cbo014Code_x4.DropDownStyle = ComboBoxStyle.DropDownList
        cbo014Code_x4.Location = New Point(178, 86)
        cbo014Code_x4.Name = "cbo014Code_x4"
        cbo014Code_x4.Size = New Size(192, 21)
        cbo014Code_x4.TabIndex = 5
        Label014_x5.BackColor = SystemColors.Control
        Label014_x5.Cursor = Cursors.Default
        Label014_x5.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label014_x5.ForeColor = SystemColors.ControlText
        Label014_x5.Location = New Point(18, 113)
        Label014_x5.Name = "Label014_x5"
        Label014_x5.RightToLeft = RightToLeft.No
        Label014_x5.Size = New Size(152, 24)
        Label014_x5.TabIndex = 24
        Label014_x5.Text = "New Code"
        txtS014NewCode_x5.AcceptsReturn = True
        txtS014NewCode_x5.BackColor = SystemColors.Window
        txtS014NewCode_x5.Cursor = Cursors.IBeam
        txtS014NewCode_x5.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtS014NewCode_x5.ForeColor = SystemColors.WindowText
        txtS014NewCode_x5.Location = New Point(178, 113)
        txtS014NewCode_x5.MaxLength = 0
        txtS014NewCode_x5.Name = "txtS014NewCode_x5"
        txtS014NewCode_x5.RightToLeft = RightToLeft.No
        txtS014NewCode_x5.Size = New Size(192, 21)
        txtS014NewCode_x5.TabIndex = 6
        Label014_x6.BackColor = SystemColors.Control
        Label014_x6.Cursor = Cursors.Default
        Label014_x6.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label014_x6.ForeColor = SystemColors.ControlText
        Label014_x6.Location = New Point(18, 137)
        Label014_x6.Name = "Label014_x6"
        Label014_x6.RightToLeft = RightToLeft.No
        Label014_x6.Size = New Size(152, 24)
        Label014_x6.TabIndex = 26
        Label014_x6.Text = "Method"
        cbo014Method_x6.DropDownStyle = ComboBoxStyle.DropDownList
        cbo014Method_x6.Location = New Point(178, 137)
        cbo014Method_x6.Name = "cbo014Method_x6"
        cbo014Method_x6.Size = New Size(192, 21)
        cbo014Method_x6.TabIndex = 7
        Label014_x7.BackColor = SystemColors.Control
        Label014_x7.Cursor = Cursors.Default
        Label014_x7.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label014_x7.ForeColor = SystemColors.ControlText
        Label014_x7.Location = New Point(18, 164)
        Label014_x7.Name = "Label014_x7"
        Label014_x7.RightToLeft = RightToLeft.No
        Label014_x7.Size = New Size(152, 24)
        Label014_x7.TabIndex = 28
        Label014_x7.Text = "Offset"
        txtS014Offset_x7.AcceptsReturn = True
        txtS014Offset_x7.BackColor = SystemColors.Window
        txtS014Offset_x7.Cursor = Cursors.IBeam
        txtS014Offset_x7.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        txtS014Offset_x7.ForeColor = SystemColors.WindowText
        txtS014Offset_x7.Location = New Point(178, 164)
        txtS014Offset_x7.MaxLength = 0
        txtS014Offset_x7.Name = "txtS014Offset_x7"
        txtS014Offset_x7.RightToLeft = RightToLeft.No
        txtS014Offset_x7.Size = New Size(192, 21)
        ' The offset is a plain text box; nothing here checks that it holds a number, so listeners
        ' reading it must parse and handle bad input.
        txtS014Offset_x7.TabIndex = 8
        Label014_x8.BackColor = SystemColors.Control
        Label014_x8.Cursor = Cursors.Default
        Label014_x8.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        Label014_x8.ForeColor = SystemColors.ControlText
        Label014_x8.Location = New Point(18, 188)
        Label014_x8.Name = "Label014_x8"
        Label014_x8.RightToLeft = RightToLeft.No
        Label014_x8.Size = New Size(152, 24)
        Label014_x8.TabIndex = 30
        Label014_x8.Text = "Alignment"
        cbo014Alignment_x8.DropDownStyle = ComboBoxStyle.DropDownList
        ' The open list is 290 wide, wider than the 220 box, so long entries show in full. The 220
        ' width makes the box end at x 398, level with the right edge of the pick buttons.
        cbo014Alignment_x8.DropDownWidth = 290
        cbo014Alignment_x8.Location = New Point(178, 188)
        cbo014Alignment_x8.Name = "cbo014Alignment_x8"
        cbo014Alignment_x8.Size = New Size(220, 21)
        cbo014Alignment_x8.TabIndex = 9
        chk014CreateChainageatStart_x9.BackColor = SystemColors.Control
        chk014CreateChainageatStart_x9.Cursor = Cursors.Default
        chk014CreateChainageatStart_x9.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        chk014CreateChainageatStart_x9.ForeColor = SystemColors.ControlText
        ' The check boxes sit in the input column with no separate caption, using their own Text.
        ' Rows at 218 and 242 continue the 24 spacing below the alignment row.
        chk014CreateChainageatStart_x9.Location = New Point(178, 218)
        chk014CreateChainageatStart_x9.Name = "chk014CreateChainageatStart_x9"
        chk014CreateChainageatStart_x9.RightToLeft = RightToLeft.No
        chk014CreateChainageatStart_x9.Size = New Size(152, 24)
        chk014CreateChainageatStart_x9.TabIndex = 10
        chk014CreateChainageatStart_x9.Text = "Create Chainage at Start"
        chk014CreateChainageatStart_x9.UseVisualStyleBackColor = False
        chk014CreateChainageatEnd_x10.BackColor = SystemColors.Control
        chk014CreateChainageatEnd_x10.Cursor = Cursors.Default
        chk014CreateChainageatEnd_x10.Font = New Font("Tahoma", 8.25F, FontStyle.Regular, GraphicsUnit.Point, CByte(0))
        chk014CreateChainageatEnd_x10.ForeColor = SystemColors.ControlText
        chk014CreateChainageatEnd_x10.Location = New Point(178, 242)
        chk014CreateChainageatEnd_x10.Name = "chk014CreateChainageatEnd_x10"
        chk014CreateChainageatEnd_x10.RightToLeft = RightToLeft.No
        chk014CreateChainageatEnd_x10.Size = New Size(152, 24)
        chk014CreateChainageatEnd_x10.TabIndex = 11
        chk014CreateChainageatEnd_x10.Text = "Create Chainage at End"
        chk014CreateChainageatEnd_x10.UseVisualStyleBackColor = False
        ' ResumeLayout(False) re-enables layout without running it, and PerformLayout then runs
        ' one pass over all the settings made above.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Set after layout. The same pointer resource is centred on both 22 by 22 buttons, which
        ' have no text, so this image is their only visible content.
        cmd014StartChainage_x1.BackgroundImage = My.Resources.Resources.pointer
        cmd014StartChainage_x1.BackgroundImageLayout = ImageLayout.Center
        cmd014EndChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        cmd014EndChainage_x2.BackgroundImageLayout = ImageLayout.Center
        ' Handlers are attached only after all properties are set. Text and check edits route to
        ' dataEdit; only the two buttons route elsewhere.
        AddHandler txtD014StartChainage_x1.TextChanged, AddressOf dataEdit
        ' The start button raises buttonclick instead of dataEditE; a data change is reported only
        ' if the listener then edits the text box.
        AddHandler cmd014StartChainage_x1.Click, AddressOf buttonStartclicked
        AddHandler txtD014EndChainage_x2.TextChanged, AddressOf dataEdit
        ' Mirrors the start button wiring for the end chainage pair.
        AddHandler cmd014EndChainage_x2.Click, AddressOf buttonEndclicked
        ' Combo boxes report through SelectedIndexChanged, so only a change of selected index
        ' raises dataEditE.
        AddHandler cbo014BeforeAfter_x3.SelectedIndexChanged, AddressOf dataEdit
        AddHandler cbo014Code_x4.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtS014NewCode_x5.TextChanged, AddressOf dataEdit
        AddHandler cbo014Method_x6.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtS014Offset_x7.TextChanged, AddressOf dataEdit
        AddHandler cbo014Alignment_x8.SelectedIndexChanged, AddressOf dataEdit
        ' Both check boxes use CheckedChanged, so each toggle, whether from the user or from code,
        ' raises dataEditE.
        AddHandler chk014CreateChainageatStart_x9.CheckedChanged, AddressOf dataEdit
        AddHandler chk014CreateChainageatEnd_x10.CheckedChanged, AddressOf dataEdit
    End Sub
    Public WithEvents Panel1 As Panel
    ''' <summary>
    ''' Controls are public fields so the host can read values, fill the lists and set initial
    ''' contents directly. The WithEvents fields have no Handles clauses here; events reach this
    ''' class only through the AddHandler calls in the constructor.
    ''' </summary>
    Public WithEvents Label014_x1 As Label
    Public WithEvents txtD014StartChainage_x1 As TextBox
    Public WithEvents cmd014StartChainage_x1 As Button
    Public WithEvents Label014_x2 As Label
    Public WithEvents txtD014EndChainage_x2 As TextBox
    Public WithEvents cmd014EndChainage_x2 As Button
    Public WithEvents Label014_x3 As Label
    Public WithEvents cbo014BeforeAfter_x3 As ComboBox
    Public WithEvents Label014_x4 As Label
    Public WithEvents cbo014Code_x4 As ComboBox
    Public WithEvents Label014_x5 As Label
    Public WithEvents txtS014NewCode_x5 As TextBox
    Public WithEvents Label014_x6 As Label
    Public WithEvents cbo014Method_x6 As ComboBox
    Public WithEvents Label014_x7 As Label
    Public WithEvents txtS014Offset_x7 As TextBox
    Public WithEvents Label014_x8 As Label
    Public WithEvents cbo014Alignment_x8 As ComboBox
    Public WithEvents chk014CreateChainageatStart_x9 As CheckBox
    Public WithEvents chk014CreateChainageatEnd_x10 As CheckBox
    ''' <summary>
    ''' Required by IEditor2. With no Return statement the function yields Double's default value,
    ''' 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function

    ''' <summary>
    ''' Exposes the identifier kept in _Fid. A new value set here replaces the classID passed to the
    ''' constructor.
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

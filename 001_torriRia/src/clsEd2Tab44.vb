' Builds an editing page of labelled input controls on a panel the caller supplies, and reports
' user activity back through the IEditor2 interface. The constructor creates every control, lays
' them out in a three-column grid on that panel, and only then wires their change events, so
' building the page raises no edit notifications. Every text change, combo selection change or
' checkbox toggle funnels into dataEdit, which raises dataEditE with no arguments. Listeners
' therefore read the public controls themselves to get values. The two small buttons instead raise
' buttonclick with the text box beside them, so one handler can fill whichever chainage field was
' picked, while fid carries the identifier given at construction.
Option Strict Off
Option Explicit On
Imports System.Windows.Forms
Imports torriRia.modPublics

''' <summary>
''' The class holds no data of its own beyond _Fid. All entered values live in the controls, which
''' are public fields, so the owner reads and fills them directly by name.
''' </summary>
Public Class clsEd2Tab44
    Implements IEditor2

    ''' <summary>
    ''' Raised by the two picker buttons. The argument is the text box beside the pressed button,
    ''' never the button itself, so a handler can write its result straight into the matching field
    ''' without knowing which button was used.
    ''' </summary>
    Public Event buttonclick(ByVal textbox As TextBox) Implements IEditor2.buttonclick
    ''' <summary>
    ''' Holds the identifier passed to New as classID and exposed through the fid property. Nothing
    ''' else in this class reads it.
    ''' </summary>
    Dim _Fid As String
    Public Delegate Sub dataEditEEventHandler()
    ''' <summary>
    ''' Carries no arguments, so a listener learns only that some input changed, not which one or to
    ''' what value. It is typed by the interface's delegate, which is what lets it satisfy
    ''' IEditor2.dataEditE.
    ''' </summary>
    Public Event dataEditE As IEditor2.dataEditEEventHandler Implements IEditor2.dataEditE

    ''' <summary>
    ''' Wired to the start button's Click event at the end of New, and also callable through
    ''' IEditor2 to act as if the button were pressed. Because this Sub takes no parameters, VB's
    ''' relaxed delegate conversion lets it handle an event that supplies sender and EventArgs;
    ''' those arguments are simply dropped.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(txtD042StartChainage_x1)
    End Sub

    ''' <summary>
    ''' Takes the same path as buttonStartclicked but hands over the end chainage box. A listener
    ''' that writes into its argument therefore fills the second row instead of the first.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(txtD042EndChainage_x2)
    End Sub

    ''' <summary>
    ''' Acts as the single sink for fourteen change events attached at the end of New: eleven
    ''' TextChanged, two SelectedIndexChanged and one CheckedChanged. TextChanged also fires when
    ''' code assigns a different Text. An owner loading saved values into the boxes therefore
    ''' receives one dataEditE for each assignment that actually changes the text.
    ''' </summary>
    Public Sub dataEdit() Implements IEditor2.dataEdit
        RaiseEvent dataEditE()
    End Sub


    ''' <summary>
    ''' Input controls are declared here and their caption labels after New. The number after _x
    ''' ties each input to its row and its label; for example, Label042_x3 and
    ''' txtS042LeftExtraCut_x3 both sit at y 59.
    ''' </summary>
    Public WithEvents txtD042StartChainage_x1 As System.Windows.Forms.TextBox
    Public WithEvents cmd042StartChainage_x1 As System.Windows.Forms.Button
    Public WithEvents txtD042EndChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd042EndChainage_x2 As System.Windows.Forms.Button
    Public WithEvents txtS042LeftExtraCut_x3 As System.Windows.Forms.TextBox
    Public WithEvents txtS042LeftExtraFill_x4 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' This combo is set to DropDownList in New, and this class adds no items to it. The list stays
    ''' empty until the owner fills it, and until then the selection cannot change, so no
    ''' SelectedIndexChanged can reach dataEdit.
    ''' </summary>
    Public WithEvents cbo042LeftCondition_x5 As System.Windows.Forms.ComboBox
    Public WithEvents txtS042DepthTolerance_x6 As System.Windows.Forms.TextBox
    Public WithEvents txtS042RightExtraCut_x7 As System.Windows.Forms.TextBox
    Public WithEvents txtS042RightExtraFill_x8 As System.Windows.Forms.TextBox
    Public WithEvents cbo042RightCondition_x9 As System.Windows.Forms.ComboBox
    Public WithEvents txtS042EndLeftExtraCut_x11 As System.Windows.Forms.TextBox
    Public WithEvents txtS042EndLeftExtraFill_x12 As System.Windows.Forms.TextBox
    Public WithEvents txtS042EndRightExtraCut_x13 As System.Windows.Forms.TextBox
    Public WithEvents txtS042EndRightExtraFill_x14 As System.Windows.Forms.TextBox


    ''' <summary>
    ''' Receives the host panel and an identifier. Inside this Sub the parameter named Panel1 hides
    ''' the field of the same name declared below, so every Panel1 reference here acts on the
    ''' caller's panel. The steps run in a fixed order: create all controls, add them while layout
    ''' is suspended, set their properties, run one layout pass, then attach handlers. Because
    ''' handlers come last, no assignment made during setup raises dataEditE or buttonclick.
    ''' </summary>
    Public Sub New(ByVal Panel1 As Windows.Forms.Panel, ByVal classID As String)
        MyBase.New()

        _Fid = classID
        ' Every control is created before any is added or configured, so the Controls.Add calls
        ' and property assignments below never meet a Nothing reference.
        Label042_x1 = New System.Windows.Forms.Label()
        txtD042StartChainage_x1 = New System.Windows.Forms.TextBox()
        cmd042StartChainage_x1 = New System.Windows.Forms.Button()
        Label042_x2 = New System.Windows.Forms.Label()
        txtD042EndChainage_x2 = New System.Windows.Forms.TextBox()
        cmd042EndChainage_x2 = New System.Windows.Forms.Button()
        Label042_x3 = New System.Windows.Forms.Label()
        txtS042LeftExtraCut_x3 = New System.Windows.Forms.TextBox()
        Label042_x4 = New System.Windows.Forms.Label()
        txtS042LeftExtraFill_x4 = New System.Windows.Forms.TextBox()
        Label042_x5 = New System.Windows.Forms.Label()
        cbo042LeftCondition_x5 = New System.Windows.Forms.ComboBox()
        Label042_x6 = New System.Windows.Forms.Label()
        txtS042DepthTolerance_x6 = New System.Windows.Forms.TextBox()
        Label042_x7 = New System.Windows.Forms.Label()
        txtS042RightExtraCut_x7 = New System.Windows.Forms.TextBox()
        Label042_x8 = New System.Windows.Forms.Label()
        txtS042RightExtraFill_x8 = New System.Windows.Forms.TextBox()
        Label042_x9 = New System.Windows.Forms.Label()
        cbo042RightCondition_x9 = New System.Windows.Forms.ComboBox()
        chk042ConstantWidth_x10 = New System.Windows.Forms.CheckBox()
        Label042_x11 = New System.Windows.Forms.Label()
        txtS042EndLeftExtraCut_x11 = New System.Windows.Forms.TextBox()
        Label042_x12 = New System.Windows.Forms.Label()
        txtS042EndLeftExtraFill_x12 = New System.Windows.Forms.TextBox()
        Label042_x13 = New System.Windows.Forms.Label()
        txtS042EndRightExtraCut_x13 = New System.Windows.Forms.TextBox()
        Label042_x14 = New System.Windows.Forms.Label()
        txtS042EndRightExtraFill_x14 = New System.Windows.Forms.TextBox()
        ' Suspending layout keeps the panel from recalculating after each of the 29 Add calls and
        ' each Location or Size change that follows. The matching ResumeLayout and PerformLayout
        ' run only after the last control is configured.
        Panel1.SuspendLayout()
        ' With AutoScroll on, the panel shows scroll bars if the caller later makes it smaller
        ' than the grid. The grid ends near y 344, since the last row starts at 323 and its box is
        ' 21 pixels high. That lies inside the 387-pixel height set below, so at that size no
        ' scroll bar is needed.
        Panel1.AutoScroll = True
        ' Add order sets each control's position in Panel1.Controls, but keyboard order comes from
        ' the TabIndex values assigned further down, not from this sequence.
        Panel1.Controls.Add(Label042_x1)
        Panel1.Controls.Add(txtD042StartChainage_x1)
        Panel1.Controls.Add(cmd042StartChainage_x1)
        Panel1.Controls.Add(Label042_x2)
        Panel1.Controls.Add(txtD042EndChainage_x2)
        Panel1.Controls.Add(cmd042EndChainage_x2)
        Panel1.Controls.Add(Label042_x3)
        Panel1.Controls.Add(txtS042LeftExtraCut_x3)
        Panel1.Controls.Add(Label042_x4)
        Panel1.Controls.Add(txtS042LeftExtraFill_x4)
        Panel1.Controls.Add(Label042_x5)
        Panel1.Controls.Add(cbo042LeftCondition_x5)
        Panel1.Controls.Add(Label042_x6)
        Panel1.Controls.Add(txtS042DepthTolerance_x6)
        Panel1.Controls.Add(Label042_x7)
        Panel1.Controls.Add(txtS042RightExtraCut_x7)
        Panel1.Controls.Add(Label042_x8)
        Panel1.Controls.Add(txtS042RightExtraFill_x8)
        Panel1.Controls.Add(Label042_x9)
        Panel1.Controls.Add(cbo042RightCondition_x9)
        Panel1.Controls.Add(chk042ConstantWidth_x10)
        Panel1.Controls.Add(Label042_x11)
        Panel1.Controls.Add(txtS042EndLeftExtraCut_x11)
        Panel1.Controls.Add(Label042_x12)
        Panel1.Controls.Add(txtS042EndLeftExtraFill_x12)
        Panel1.Controls.Add(Label042_x13)
        Panel1.Controls.Add(txtS042EndRightExtraCut_x13)
        Panel1.Controls.Add(Label042_x14)
        Panel1.Controls.Add(txtS042EndRightExtraFill_x14)
        ' These assignments overwrite the caller's font, position, name, padding, size and tab
        ' index. Whatever the panel was before, it ends up at 61,38 with a size of 470 by 387.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Panel1.Location = New System.Drawing.Point(61, 38)
        Panel1.Name = "Panel1"
        Panel1.Padding = New Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 387)
        Panel1.TabIndex = 1
        '
        'Label042_x1
        '
        Label042_x1.BackColor = System.Drawing.SystemColors.Control
        Label042_x1.Cursor = System.Windows.Forms.Cursors.Default
        Label042_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label042_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows are 24 pixels apart starting at y 11, so row n sits at 11 + 24 × (n − 1). For row
        ' 14 that gives 11 + 24 × 13 = 323, which is where Label042_x14 and its box are placed.
        ' Labels span x 18 to 170, inputs span x 178 to 330, and the two picker buttons span x 336
        ' to 358.
        Label042_x1.Location = New System.Drawing.Point(18, 11)
        Label042_x1.Name = "Label042_x1"
        Label042_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label042_x1.Size = New System.Drawing.Size(152, 24)
        ' Labels carry TabIndex values too but cannot take focus, so Tab skips them. Only the
        ' numbers on the inputs, buttons and checkbox shape keyboard order.
        Label042_x1.TabIndex = 16
        ' Only the two chainage captions go through zdat.variableItems.returnString, each with a
        ' numeric key and a literal text. All other captions are fixed strings, so changing what
        ' this lookup returns leaves the other rows untouched.
        Label042_x1.Text = zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD042StartChainage_x1
        '
        txtD042StartChainage_x1.AcceptsReturn = True
        txtD042StartChainage_x1.BackColor = System.Drawing.SystemColors.Window
        txtD042StartChainage_x1.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD042StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD042StartChainage_x1.ForeColor = System.Drawing.SystemColors.WindowText
        txtD042StartChainage_x1.Location = New System.Drawing.Point(178, 11)
        ' On a WinForms TextBox, a MaxLength of 0 lifts the usual character limit rather than
        ' blocking input. Every text box on this page uses it.
        txtD042StartChainage_x1.MaxLength = 0
        txtD042StartChainage_x1.Name = "txtD042StartChainage_x1"
        txtD042StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD042StartChainage_x1.Size = New System.Drawing.Size(152, 21)
        ' Tab order does not follow row order: start box 17, end box 18, start button 19, left
        ' extra cut 20, left extra fill 22, end button 23, left condition 24, then even numbers up
        ' to 42. Pressing Tab in the start chainage box therefore moves to the end chainage box,
        ' and both picker buttons are reached only afterwards.
        txtD042StartChainage_x1.TabIndex = 17
        '
        'cmd042StartChainage_x1
        '
        cmd042StartChainage_x1.BackColor = System.Drawing.SystemColors.Control
        cmd042StartChainage_x1.Cursor = System.Windows.Forms.Cursors.Default
        cmd042StartChainage_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd042StartChainage_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Sits to the right of the start chainage box on the same row. Its image is assigned near
        ' the end of New, after layout has resumed.
        cmd042StartChainage_x1.Location = New System.Drawing.Point(336, 11)
        cmd042StartChainage_x1.Name = "cmd042StartChainage_x1"
        cmd042StartChainage_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd042StartChainage_x1.Size = New System.Drawing.Size(22, 22)
        cmd042StartChainage_x1.TabIndex = 19
        ' With UseVisualStyleBackColor set to False, the button is painted with the BackColor set
        ' above rather than the visual-style color.
        cmd042StartChainage_x1.UseVisualStyleBackColor = False
        '
        'Label042_x2
        '
        Label042_x2.BackColor = System.Drawing.SystemColors.Control
        Label042_x2.Cursor = System.Windows.Forms.Cursors.Default
        Label042_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label042_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Label042_x2.Location = New System.Drawing.Point(18, 35)
        Label042_x2.Name = "Label042_x2"
        Label042_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label042_x2.Size = New System.Drawing.Size(152, 24)
        Label042_x2.TabIndex = 21
        Label042_x2.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD042EndChainage_x2
        '
        txtD042EndChainage_x2.AcceptsReturn = True
        txtD042EndChainage_x2.BackColor = System.Drawing.SystemColors.Window
        txtD042EndChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        txtD042EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtD042EndChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        txtD042EndChainage_x2.Location = New System.Drawing.Point(178, 35)
        txtD042EndChainage_x2.MaxLength = 0
        txtD042EndChainage_x2.Name = "txtD042EndChainage_x2"
        txtD042EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtD042EndChainage_x2.Size = New System.Drawing.Size(152, 21)
        txtD042EndChainage_x2.TabIndex = 18
        '
        'cmd042EndChainage_x2
        '
        cmd042EndChainage_x2.BackColor = System.Drawing.SystemColors.Control
        cmd042EndChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        cmd042EndChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        cmd042EndChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        cmd042EndChainage_x2.Location = New System.Drawing.Point(336, 35)
        cmd042EndChainage_x2.Name = "cmd042EndChainage_x2"
        cmd042EndChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        cmd042EndChainage_x2.Size = New System.Drawing.Size(22, 22)
        cmd042EndChainage_x2.TabIndex = 23
        cmd042EndChainage_x2.UseVisualStyleBackColor = False
        '
        'Label042_x3
        '
        Label042_x3.BackColor = System.Drawing.SystemColors.Control
        Label042_x3.Cursor = System.Windows.Forms.Cursors.Default
        Label042_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label042_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Label042_x3.Location = New System.Drawing.Point(18, 59)
        Label042_x3.Name = "Label042_x3"
        Label042_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label042_x3.Size = New System.Drawing.Size(152, 24)
        Label042_x3.TabIndex = 25
        Label042_x3.Text = "Left Extra Cut"
        '
        'txtS042LeftExtraCut_x3
        '
        txtS042LeftExtraCut_x3.AcceptsReturn = True
        txtS042LeftExtraCut_x3.BackColor = System.Drawing.SystemColors.Window
        txtS042LeftExtraCut_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS042LeftExtraCut_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS042LeftExtraCut_x3.ForeColor = System.Drawing.SystemColors.WindowText
        txtS042LeftExtraCut_x3.Location = New System.Drawing.Point(178, 59)
        txtS042LeftExtraCut_x3.MaxLength = 0
        txtS042LeftExtraCut_x3.Name = "txtS042LeftExtraCut_x3"
        txtS042LeftExtraCut_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS042LeftExtraCut_x3.Size = New System.Drawing.Size(152, 21)
        txtS042LeftExtraCut_x3.TabIndex = 20
        '
        'Label042_x4
        '
        Label042_x4.BackColor = System.Drawing.SystemColors.Control
        Label042_x4.Cursor = System.Windows.Forms.Cursors.Default
        Label042_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label042_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Label042_x4.Location = New System.Drawing.Point(18, 83)
        Label042_x4.Name = "Label042_x4"
        Label042_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label042_x4.Size = New System.Drawing.Size(152, 24)
        Label042_x4.TabIndex = 27
        Label042_x4.Text = "Left Extra Fill"
        '
        'txtS042LeftExtraFill_x4
        '
        txtS042LeftExtraFill_x4.AcceptsReturn = True
        txtS042LeftExtraFill_x4.BackColor = System.Drawing.SystemColors.Window
        txtS042LeftExtraFill_x4.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS042LeftExtraFill_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS042LeftExtraFill_x4.ForeColor = System.Drawing.SystemColors.WindowText
        txtS042LeftExtraFill_x4.Location = New System.Drawing.Point(178, 83)
        txtS042LeftExtraFill_x4.MaxLength = 0
        txtS042LeftExtraFill_x4.Name = "txtS042LeftExtraFill_x4"
        txtS042LeftExtraFill_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS042LeftExtraFill_x4.Size = New System.Drawing.Size(152, 21)
        txtS042LeftExtraFill_x4.TabIndex = 22
        '
        'Label042_x5
        '
        Label042_x5.BackColor = System.Drawing.SystemColors.Control
        Label042_x5.Cursor = System.Windows.Forms.Cursors.Default
        Label042_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label042_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Label042_x5.Location = New System.Drawing.Point(18, 107)
        Label042_x5.Name = "Label042_x5"
        Label042_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label042_x5.Size = New System.Drawing.Size(152, 24)
        Label042_x5.TabIndex = 29
        Label042_x5.Text = "Left Condition"
        '
        'cbo042LeftCondition_x5
        '
        cbo042LeftCondition_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo042LeftCondition_x5.Location = New System.Drawing.Point(178, 107)
        cbo042LeftCondition_x5.Name = "cbo042LeftCondition_x5"
        cbo042LeftCondition_x5.Size = New System.Drawing.Size(152, 21)
        ' The combos' tab numbers, 24 and 32, slot into the same even sequence as the text boxes,
        ' so Tab passes through them in row order from the left extra cut box onwards.
        cbo042LeftCondition_x5.TabIndex = 24
        '
        'Label042_x6
        '
        Label042_x6.BackColor = System.Drawing.SystemColors.Control
        Label042_x6.Cursor = System.Windows.Forms.Cursors.Default
        Label042_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label042_x6.ForeColor = System.Drawing.SystemColors.ControlText
        Label042_x6.Location = New System.Drawing.Point(18, 131)
        Label042_x6.Name = "Label042_x6"
        Label042_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label042_x6.Size = New System.Drawing.Size(152, 24)
        Label042_x6.TabIndex = 31
        Label042_x6.Text = "Depth Tolerance"
        '
        'txtS042DepthTolerance_x6
        '
        txtS042DepthTolerance_x6.AcceptsReturn = True
        txtS042DepthTolerance_x6.BackColor = System.Drawing.SystemColors.Window
        txtS042DepthTolerance_x6.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS042DepthTolerance_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS042DepthTolerance_x6.ForeColor = System.Drawing.SystemColors.WindowText
        txtS042DepthTolerance_x6.Location = New System.Drawing.Point(178, 131)
        txtS042DepthTolerance_x6.MaxLength = 0
        txtS042DepthTolerance_x6.Name = "txtS042DepthTolerance_x6"
        txtS042DepthTolerance_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS042DepthTolerance_x6.Size = New System.Drawing.Size(152, 21)
        txtS042DepthTolerance_x6.TabIndex = 26
        '
        'Label042_x7
        '
        Label042_x7.BackColor = System.Drawing.SystemColors.Control
        Label042_x7.Cursor = System.Windows.Forms.Cursors.Default
        Label042_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label042_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Label042_x7.Location = New System.Drawing.Point(18, 155)
        Label042_x7.Name = "Label042_x7"
        Label042_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label042_x7.Size = New System.Drawing.Size(152, 24)
        Label042_x7.TabIndex = 33
        Label042_x7.Text = "Right Extra Cut"
        '
        'txtS042RightExtraCut_x7
        '
        txtS042RightExtraCut_x7.AcceptsReturn = True
        txtS042RightExtraCut_x7.BackColor = System.Drawing.SystemColors.Window
        txtS042RightExtraCut_x7.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS042RightExtraCut_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS042RightExtraCut_x7.ForeColor = System.Drawing.SystemColors.WindowText
        txtS042RightExtraCut_x7.Location = New System.Drawing.Point(178, 155)
        txtS042RightExtraCut_x7.MaxLength = 0
        txtS042RightExtraCut_x7.Name = "txtS042RightExtraCut_x7"
        txtS042RightExtraCut_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS042RightExtraCut_x7.Size = New System.Drawing.Size(152, 21)
        txtS042RightExtraCut_x7.TabIndex = 28
        '
        'Label042_x8
        '
        Label042_x8.BackColor = System.Drawing.SystemColors.Control
        Label042_x8.Cursor = System.Windows.Forms.Cursors.Default
        Label042_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label042_x8.ForeColor = System.Drawing.SystemColors.ControlText
        Label042_x8.Location = New System.Drawing.Point(18, 179)
        Label042_x8.Name = "Label042_x8"
        Label042_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label042_x8.Size = New System.Drawing.Size(152, 24)
        Label042_x8.TabIndex = 35
        Label042_x8.Text = "Right Extra Fill"
        '
        'txtS042RightExtraFill_x8
        '
        txtS042RightExtraFill_x8.AcceptsReturn = True
        txtS042RightExtraFill_x8.BackColor = System.Drawing.SystemColors.Window
        txtS042RightExtraFill_x8.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS042RightExtraFill_x8.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS042RightExtraFill_x8.ForeColor = System.Drawing.SystemColors.WindowText
        txtS042RightExtraFill_x8.Location = New System.Drawing.Point(178, 179)
        txtS042RightExtraFill_x8.MaxLength = 0
        txtS042RightExtraFill_x8.Name = "txtS042RightExtraFill_x8"
        txtS042RightExtraFill_x8.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS042RightExtraFill_x8.Size = New System.Drawing.Size(152, 21)
        txtS042RightExtraFill_x8.TabIndex = 30
        '
        'Label042_x9
        '
        Label042_x9.BackColor = System.Drawing.SystemColors.Control
        Label042_x9.Cursor = System.Windows.Forms.Cursors.Default
        Label042_x9.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label042_x9.ForeColor = System.Drawing.SystemColors.ControlText
        Label042_x9.Location = New System.Drawing.Point(18, 203)
        Label042_x9.Name = "Label042_x9"
        Label042_x9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label042_x9.Size = New System.Drawing.Size(152, 24)
        Label042_x9.TabIndex = 37
        Label042_x9.Text = "Right Condition"
        '
        'cbo042RightCondition_x9
        '
        cbo042RightCondition_x9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        cbo042RightCondition_x9.Location = New System.Drawing.Point(178, 203)
        cbo042RightCondition_x9.Name = "cbo042RightCondition_x9"
        cbo042RightCondition_x9.Size = New System.Drawing.Size(152, 21)
        cbo042RightCondition_x9.TabIndex = 32
        '
        'chk042ConstantWidth_x10
        '
        chk042ConstantWidth_x10.BackColor = System.Drawing.SystemColors.Control
        chk042ConstantWidth_x10.Cursor = System.Windows.Forms.Cursors.Default
        chk042ConstantWidth_x10.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        chk042ConstantWidth_x10.ForeColor = System.Drawing.SystemColors.ControlText
        ' The checkbox sits in the label column at row 10 (y 227) and has no separate label; its
        ' own Text serves as the caption. Its state reaches listeners only as a dataEditE, via
        ' CheckedChanged.
        chk042ConstantWidth_x10.Location = New System.Drawing.Point(18, 227)
        chk042ConstantWidth_x10.Name = "chk042ConstantWidth_x10"
        chk042ConstantWidth_x10.RightToLeft = System.Windows.Forms.RightToLeft.No
        chk042ConstantWidth_x10.Size = New System.Drawing.Size(152, 24)
        chk042ConstantWidth_x10.TabIndex = 34
        chk042ConstantWidth_x10.Text = "Constant Width"
        chk042ConstantWidth_x10.UseVisualStyleBackColor = False
        '
        'Label042_x11
        '
        Label042_x11.BackColor = System.Drawing.SystemColors.Control
        Label042_x11.Cursor = System.Windows.Forms.Cursors.Default
        Label042_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label042_x11.ForeColor = System.Drawing.SystemColors.ControlText
        Label042_x11.Location = New System.Drawing.Point(18, 251)
        Label042_x11.Name = "Label042_x11"
        Label042_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label042_x11.Size = New System.Drawing.Size(152, 24)
        Label042_x11.TabIndex = 39
        Label042_x11.Text = "End Left Extra Cut"
        '
        'txtS042EndLeftExtraCut_x11
        '
        txtS042EndLeftExtraCut_x11.AcceptsReturn = True
        txtS042EndLeftExtraCut_x11.BackColor = System.Drawing.SystemColors.Window
        txtS042EndLeftExtraCut_x11.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS042EndLeftExtraCut_x11.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS042EndLeftExtraCut_x11.ForeColor = System.Drawing.SystemColors.WindowText
        txtS042EndLeftExtraCut_x11.Location = New System.Drawing.Point(178, 251)
        txtS042EndLeftExtraCut_x11.MaxLength = 0
        txtS042EndLeftExtraCut_x11.Name = "txtS042EndLeftExtraCut_x11"
        txtS042EndLeftExtraCut_x11.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS042EndLeftExtraCut_x11.Size = New System.Drawing.Size(152, 21)
        txtS042EndLeftExtraCut_x11.TabIndex = 36
        '
        'Label042_x12
        '
        Label042_x12.BackColor = System.Drawing.SystemColors.Control
        Label042_x12.Cursor = System.Windows.Forms.Cursors.Default
        Label042_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label042_x12.ForeColor = System.Drawing.SystemColors.ControlText
        Label042_x12.Location = New System.Drawing.Point(18, 275)
        Label042_x12.Name = "Label042_x12"
        Label042_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label042_x12.Size = New System.Drawing.Size(152, 24)
        Label042_x12.TabIndex = 41
        Label042_x12.Text = "End Left Extra Fill"
        '
        'txtS042EndLeftExtraFill_x12
        '
        txtS042EndLeftExtraFill_x12.AcceptsReturn = True
        txtS042EndLeftExtraFill_x12.BackColor = System.Drawing.SystemColors.Window
        txtS042EndLeftExtraFill_x12.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS042EndLeftExtraFill_x12.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS042EndLeftExtraFill_x12.ForeColor = System.Drawing.SystemColors.WindowText
        txtS042EndLeftExtraFill_x12.Location = New System.Drawing.Point(178, 275)
        txtS042EndLeftExtraFill_x12.MaxLength = 0
        txtS042EndLeftExtraFill_x12.Name = "txtS042EndLeftExtraFill_x12"
        txtS042EndLeftExtraFill_x12.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS042EndLeftExtraFill_x12.Size = New System.Drawing.Size(152, 21)
        txtS042EndLeftExtraFill_x12.TabIndex = 38
        '
        'Label042_x13
        '
        Label042_x13.BackColor = System.Drawing.SystemColors.Control
        Label042_x13.Cursor = System.Windows.Forms.Cursors.Default
        Label042_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label042_x13.ForeColor = System.Drawing.SystemColors.ControlText
        Label042_x13.Location = New System.Drawing.Point(18, 299)
        Label042_x13.Name = "Label042_x13"
        Label042_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label042_x13.Size = New System.Drawing.Size(152, 24)
        Label042_x13.TabIndex = 43
        Label042_x13.Text = "End Right Extra Cut"
        '
        'txtS042EndRightExtraCut_x13
        '
        txtS042EndRightExtraCut_x13.AcceptsReturn = True
        txtS042EndRightExtraCut_x13.BackColor = System.Drawing.SystemColors.Window
        txtS042EndRightExtraCut_x13.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS042EndRightExtraCut_x13.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS042EndRightExtraCut_x13.ForeColor = System.Drawing.SystemColors.WindowText
        txtS042EndRightExtraCut_x13.Location = New System.Drawing.Point(178, 299)
        txtS042EndRightExtraCut_x13.MaxLength = 0
        txtS042EndRightExtraCut_x13.Name = "txtS042EndRightExtraCut_x13"
        txtS042EndRightExtraCut_x13.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS042EndRightExtraCut_x13.Size = New System.Drawing.Size(152, 21)
        txtS042EndRightExtraCut_x13.TabIndex = 40
        '
        'Label042_x14
        '
        Label042_x14.BackColor = System.Drawing.SystemColors.Control
        Label042_x14.Cursor = System.Windows.Forms.Cursors.Default
        Label042_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Label042_x14.ForeColor = System.Drawing.SystemColors.ControlText
        Label042_x14.Location = New System.Drawing.Point(18, 323)
        Label042_x14.Name = "Label042_x14"
        Label042_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Label042_x14.Size = New System.Drawing.Size(152, 24)
        Label042_x14.TabIndex = 44
        Label042_x14.Text = "End Right Extra Fill"
        '
        'txtS042EndRightExtraFill_x14
        '
        txtS042EndRightExtraFill_x14.AcceptsReturn = True
        txtS042EndRightExtraFill_x14.BackColor = System.Drawing.SystemColors.Window
        txtS042EndRightExtraFill_x14.Cursor = System.Windows.Forms.Cursors.IBeam
        txtS042EndRightExtraFill_x14.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        txtS042EndRightExtraFill_x14.ForeColor = System.Drawing.SystemColors.WindowText
        txtS042EndRightExtraFill_x14.Location = New System.Drawing.Point(178, 323)
        txtS042EndRightExtraFill_x14.MaxLength = 0
        txtS042EndRightExtraFill_x14.Name = "txtS042EndRightExtraFill_x14"
        txtS042EndRightExtraFill_x14.RightToLeft = System.Windows.Forms.RightToLeft.No
        txtS042EndRightExtraFill_x14.Size = New System.Drawing.Size(152, 21)
        txtS042EndRightExtraFill_x14.TabIndex = 42
        ' Passing False skips the immediate layout pass on resume. PerformLayout on the next line
        ' then runs a single pass over all 29 controls.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Both picker buttons share one centred resource image and have no caption text. Listeners
        ' tell them apart only by the text box passed in buttonclick.
        cmd042StartChainage_x1.BackgroundImage = My.Resources.Resources.pointer
        cmd042StartChainage_x1.BackgroundImageLayout = ImageLayout.Center
        cmd042EndChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        cmd042EndChainage_x2.BackgroundImageLayout = ImageLayout.Center

        ' Attaching handlers here, after all setup, means none of the assignments above can raise
        ' events. Each AddHandler points a parameterless Sub at an event that supplies sender and
        ' EventArgs, which VB accepts through relaxed delegate conversion. The two buttons use
        ' Click; every input uses its own change event.
        AddHandler txtD042StartChainage_x1.TextChanged, AddressOf dataEdit
        AddHandler cmd042StartChainage_x1.Click, AddressOf buttonStartclicked
        ' Both chainage boxes report edits like any other field. Text written into them by a
        ' buttonclick listener therefore also produces a dataEditE.
        AddHandler txtD042EndChainage_x2.TextChanged, AddressOf dataEdit
        AddHandler cmd042EndChainage_x2.Click, AddressOf buttonEndclicked
        AddHandler txtS042LeftExtraCut_x3.TextChanged, AddressOf dataEdit
        AddHandler txtS042LeftExtraFill_x4.TextChanged, AddressOf dataEdit
        ' SelectedIndexChanged fires for selection changes made by code as well as by the user,
        ' for example setting SelectedIndex back to -1 after a selection.
        AddHandler cbo042LeftCondition_x5.SelectedIndexChanged, AddressOf dataEdit
        AddHandler txtS042DepthTolerance_x6.TextChanged, AddressOf dataEdit
        AddHandler txtS042RightExtraCut_x7.TextChanged, AddressOf dataEdit
        AddHandler txtS042RightExtraFill_x8.TextChanged, AddressOf dataEdit
        AddHandler cbo042RightCondition_x9.SelectedIndexChanged, AddressOf dataEdit
        ' CheckedChanged fires both when the user clicks the box and when code assigns a different
        ' Checked value.
        AddHandler chk042ConstantWidth_x10.CheckedChanged, AddressOf dataEdit
        AddHandler txtS042EndLeftExtraCut_x11.TextChanged, AddressOf dataEdit
        AddHandler txtS042EndLeftExtraFill_x12.TextChanged, AddressOf dataEdit
        AddHandler txtS042EndRightExtraCut_x13.TextChanged, AddressOf dataEdit
        AddHandler txtS042EndRightExtraFill_x14.TextChanged, AddressOf dataEdit

    End Sub
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The caption fields follow the same _x numbering as the inputs. There is no Label042_x10
    ''' because row 10 holds the checkbox, which shows its own text.
    ''' </summary>
    Public WithEvents Label042_x1 As System.Windows.Forms.Label
    Public WithEvents Label042_x2 As System.Windows.Forms.Label
    Public WithEvents Label042_x3 As System.Windows.Forms.Label
    Public WithEvents Label042_x4 As System.Windows.Forms.Label
    Public WithEvents Label042_x5 As System.Windows.Forms.Label
    Public WithEvents Label042_x6 As System.Windows.Forms.Label
    Public WithEvents Label042_x7 As System.Windows.Forms.Label
    Public WithEvents Label042_x8 As System.Windows.Forms.Label
    Public WithEvents Label042_x9 As System.Windows.Forms.Label
    Public WithEvents chk042ConstantWidth_x10 As System.Windows.Forms.CheckBox
    Public WithEvents Label042_x11 As System.Windows.Forms.Label
    Public WithEvents Label042_x12 As System.Windows.Forms.Label
    Public WithEvents Label042_x13 As System.Windows.Forms.Label
    Public WithEvents Label042_x14 As System.Windows.Forms.Label

#Region "IEditor2 Members"

    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy

    End Function
    ''' <summary>
    ''' Backed by _Fid, which New first sets from classID. The setter stores whatever value it
    ''' receives, including Nothing or an empty string, and raises no event.
    ''' </summary>
    Public Property fid() As String Implements IEditor2.fid
        Get
            Return _Fid
        End Get
        Set(ByVal Value As String)
            _Fid = Value
        End Set
    End Property

#End Region

End Class

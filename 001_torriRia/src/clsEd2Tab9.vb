' Builds one editor page of fixed input controls inside a panel handed in by the caller, and
' relays what the user does there as the two IEditor2 events. Every value change in a combo box,
' text box or check box goes through dataEdit and comes out as dataEditE, so a listener only needs
' to learn that something changed. The two pointer buttons instead raise buttonclick carrying the
' text box that sits beside them, so a listener can write a value straight into that box. Because
' writing to the box fires its TextChanged handler, such a write also ends in dataEditE. The class
' keeps one piece of state of its own, the id string exposed through fid.
Option Strict Off
Imports System.Windows.Forms
Public Class clsEd2Tab9
    Implements IEditor2

    ''' <summary>
    ''' Has no arguments, so a listener is told only that some field on this page changed; it must
    ''' read the public controls to learn which value changed and what it now is.
    ''' </summary>
    Public Event dataEditE() Implements IEditor2.dataEditE

    ''' <summary>
    ''' Carries the target TextBox rather than a value, so one listener can serve both the start and
    ''' the end pointer buttons and fill whichever box the argument names.
    ''' </summary>
    Public Event buttonclick(textbox As System.Windows.Forms.TextBox) Implements IEditor2.buttonclick

    ''' <summary>
    ''' Pairs the start pointer button with the start text box; the button on row 2 and the box it
    ''' feeds are tied together only here.
    ''' </summary>
    Public Sub buttonStartclicked() Implements IEditor2.buttonStartclicked
        RaiseEvent buttonclick(Me.txtD007StartChainage_x2)
    End Sub
    ''' <summary>
    ''' Same as the start case, but for the end pointer button and the end text box on row 3.
    ''' </summary>
    Public Sub buttonEndclicked() Implements IEditor2.buttonEndclicked
        RaiseEvent buttonclick(Me.txtD007EndChainage_x3)
    End Sub
    ''' <summary>
    ''' Takes no parameters, yet it is attached below to events whose handlers expect a sender and
    ''' event arguments; VB accepts this through relaxed delegate conversion, which drops those
    ''' arguments.
    ''' </summary>
    Sub dataEdit() Implements IEditor2.dataEdit

        RaiseEvent dataEditE()

    End Sub
    ''' <summary>
    ''' The caller owns Panel1 and must pass one that is not Nothing; this constructor fills it,
    ''' moves it and resizes it. classID is stored unchanged and is read back through fid.
    ''' </summary>
    Public Sub New(Panel1 As Panel, ByVal classID As String)
        'interface to the tabbed screen
        'object instantiated from its parent
        _Fid = classID ' label on the form to uniquely identify the dataclass

        ' All controls are created first, so each one exists before the Controls.Add calls and the
        ' property blocks below refer to it.
        Me.Label007_x1 = New System.Windows.Forms.Label
        Me.cbo007Code_x1 = New System.Windows.Forms.ComboBox
        Me.Label007_x2 = New System.Windows.Forms.Label
        Me.txtD007StartChainage_x2 = New System.Windows.Forms.TextBox
        Me.cmd007StartChainage_x2 = New System.Windows.Forms.Button
        Me.Label007_x3 = New System.Windows.Forms.Label
        Me.txtD007EndChainage_x3 = New System.Windows.Forms.TextBox
        Me.cmd007EndChainage_x3 = New System.Windows.Forms.Button
        Me.Label007_x4 = New System.Windows.Forms.Label
        Me.cbo007SelectMethod_x4 = New System.Windows.Forms.ComboBox
        Me.Label007_x5 = New System.Windows.Forms.Label
        Me.cbo007String_x5 = New System.Windows.Forms.ComboBox
        Me.chk007CreateChainageatStart_x6 = New System.Windows.Forms.CheckBox
        Me.chk007CreateChainageatEnd_x7 = New System.Windows.Forms.CheckBox
        ' Layout is held back while fourteen controls are added and placed, so the panel lays
        ' itself out once at the end rather than after each change.
        Panel1.SuspendLayout()
        ' 
        ' Panel1
        ' 
        Panel1.Controls.Add(Me.Label007_x1)
        ' The order of adding sets each control's index within Panel1.Controls; keyboard focus
        ' order comes from TabIndex, not from this order.
        Panel1.Controls.Add(Me.cbo007Code_x1)
        Panel1.Controls.Add(Me.Label007_x2)
        Panel1.Controls.Add(Me.txtD007StartChainage_x2)
        Panel1.Controls.Add(Me.cmd007StartChainage_x2)
        Panel1.Controls.Add(Me.Label007_x3)
        Panel1.Controls.Add(Me.txtD007EndChainage_x3)
        Panel1.Controls.Add(Me.cmd007EndChainage_x3)
        Panel1.Controls.Add(Me.Label007_x4)
        Panel1.Controls.Add(Me.cbo007SelectMethod_x4)
        Panel1.Controls.Add(Me.Label007_x5)
        Panel1.Controls.Add(Me.cbo007String_x5)
        Panel1.Controls.Add(Me.chk007CreateChainageatStart_x6)
        Panel1.Controls.Add(Me.chk007CreateChainageatEnd_x7)
        ' Fonts set later on single controls repeat this Tahoma 8.25 pt value; the combo boxes get
        ' no font of their own and so take the panel's.
        Panel1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular,
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        ' Overrides the caller's own placement: the panel ends up at (25,120) and 470 by 231
        ' pixels, whatever it was before.
        Panel1.Location = New System.Drawing.Point(25, 120)
        Panel1.Name = "Panel1"
        Panel1.Padding = New System.Windows.Forms.Padding(5)
        Panel1.Size = New System.Drawing.Size(470, 231)
        Panel1.TabIndex = 1
        '
        'Label007_x1
        '
        Me.Label007_x1.BackColor = System.Drawing.SystemColors.Control
        Me.Label007_x1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label007_x1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular,
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label007_x1.ForeColor = System.Drawing.SystemColors.ControlText
        ' Rows follow a grid: labels start at x 18 and are 152 wide, ending at 170; inputs start
        ' at x 178; rows sit at y 11, 38, 62, 86 and 113.
        Me.Label007_x1.Location = New System.Drawing.Point(18, 11)
        Me.Label007_x1.Name = "Label007_x1"
        Me.Label007_x1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label007_x1.Size = New System.Drawing.Size(152, 24)
        ' Labels cannot take keyboard focus, so their TabIndex values (8, 11, 15, 19, 21) do not
        ' affect the tab order of the inputs.
        Me.Label007_x1.TabIndex = 8
        Me.Label007_x1.Text = "Code"
        '
        'cbo007Code_x1
        '
        Me.cbo007Code_x1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' DropDownList on the line above means the user can only pick an existing entry and cannot
        ' type one; the constructor adds no items, so the list is empty until something fills it.
        Me.cbo007Code_x1.Location = New System.Drawing.Point(178, 11)
        Me.cbo007Code_x1.Name = "cbo007Code_x1"
        Me.cbo007Code_x1.Size = New System.Drawing.Size(192, 21)
        Me.cbo007Code_x1.TabIndex = 0
        '
        'Label007_x2
        '
        Me.Label007_x2.BackColor = System.Drawing.SystemColors.Control
        Me.Label007_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label007_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular,
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label007_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label007_x2.Location = New System.Drawing.Point(18, 38)
        Me.Label007_x2.Name = "Label007_x2"
        Me.Label007_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label007_x2.Size = New System.Drawing.Size(152, 24)
        Me.Label007_x2.TabIndex = 11
        ' The label shows whatever zdat.variableItems.returnString gives back for 85 and "Start
        ' Chainage", so its caption can differ from that literal.
        Me.Label007_x2.Text = zdat.variableItems.returnString(85, "Start Chainage")
        '
        'txtD007StartChainage_x2
        '
        Me.txtD007StartChainage_x2.AcceptsReturn = True
        Me.txtD007StartChainage_x2.BackColor = System.Drawing.SystemColors.Window
        Me.txtD007StartChainage_x2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD007StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular,
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD007StartChainage_x2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD007StartChainage_x2.Location = New System.Drawing.Point(178, 38)
        ' A MaxLength of 0 means the box sets no character cap of its own.
        Me.txtD007StartChainage_x2.MaxLength = 0
        Me.txtD007StartChainage_x2.Name = "txtD007StartChainage_x2"
        Me.txtD007StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD007StartChainage_x2.Size = New System.Drawing.Size(192, 21)
        ' Tab order runs Code 0, start 1, end 2, method 3, string 4, then the two check boxes 5
        ' and 6.
        Me.txtD007StartChainage_x2.TabIndex = 1
        '
        'cmd007StartChainage_x2
        '
        Me.cmd007StartChainage_x2.BackColor = System.Drawing.SystemColors.Control
        Me.cmd007StartChainage_x2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd007StartChainage_x2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular,
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd007StartChainage_x2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd007StartChainage_x2.Location = New System.Drawing.Point(376, 38)
        Me.cmd007StartChainage_x2.Name = "cmd007StartChainage_x2"
        Me.cmd007StartChainage_x2.RightToLeft = System.Windows.Forms.RightToLeft.No
        ' The button is 22 by 22 and has no text, so the pointer image set after the layout block
        ' is the only thing it shows. At x 376 it ends at 398, to the right of the 192-wide text
        ' box ending at 370.
        Me.cmd007StartChainage_x2.Size = New System.Drawing.Size(22, 22)
        ' TabIndex 7 and 8 put both pointer buttons after every input, so tabbing through the page
        ' skips past them until the values have been reached.
        Me.cmd007StartChainage_x2.TabIndex = 7
        Me.cmd007StartChainage_x2.UseVisualStyleBackColor = False
        '
        'Label007_x3
        '
        Me.Label007_x3.BackColor = System.Drawing.SystemColors.Control
        Me.Label007_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label007_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular,
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label007_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label007_x3.Location = New System.Drawing.Point(18, 62)
        Me.Label007_x3.Name = "Label007_x3"
        Me.Label007_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label007_x3.Size = New System.Drawing.Size(152, 24)
        Me.Label007_x3.TabIndex = 15
        ' Same lookup pattern as the start label, with 97 and "End Chainage" as the arguments.
        Me.Label007_x3.Text = zdat.variableItems.returnString(97, "End Chainage")
        '
        'txtD007EndChainage_x3
        '
        Me.txtD007EndChainage_x3.AcceptsReturn = True
        Me.txtD007EndChainage_x3.BackColor = System.Drawing.SystemColors.Window
        Me.txtD007EndChainage_x3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtD007EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular,
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtD007EndChainage_x3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtD007EndChainage_x3.Location = New System.Drawing.Point(178, 62)
        Me.txtD007EndChainage_x3.MaxLength = 0
        Me.txtD007EndChainage_x3.Name = "txtD007EndChainage_x3"
        Me.txtD007EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtD007EndChainage_x3.Size = New System.Drawing.Size(192, 21)
        Me.txtD007EndChainage_x3.TabIndex = 2
        '
        'cmd007EndChainage_x3
        '
        Me.cmd007EndChainage_x3.BackColor = System.Drawing.SystemColors.Control
        Me.cmd007EndChainage_x3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmd007EndChainage_x3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular,
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmd007EndChainage_x3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmd007EndChainage_x3.Location = New System.Drawing.Point(376, 62)
        Me.cmd007EndChainage_x3.Name = "cmd007EndChainage_x3"
        Me.cmd007EndChainage_x3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmd007EndChainage_x3.Size = New System.Drawing.Size(22, 22)
        Me.cmd007EndChainage_x3.TabIndex = 8
        Me.cmd007EndChainage_x3.UseVisualStyleBackColor = False
        '
        'Label007_x4
        '
        Me.Label007_x4.BackColor = System.Drawing.SystemColors.Control
        Me.Label007_x4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label007_x4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular,
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label007_x4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label007_x4.Location = New System.Drawing.Point(18, 86)
        Me.Label007_x4.Name = "Label007_x4"
        Me.Label007_x4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label007_x4.Size = New System.Drawing.Size(152, 24)
        Me.Label007_x4.TabIndex = 19
        Me.Label007_x4.Text = "Select Method"
        '
        'cbo007SelectMethod_x4
        '
        Me.cbo007SelectMethod_x4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo007SelectMethod_x4.Location = New System.Drawing.Point(178, 86)
        Me.cbo007SelectMethod_x4.Name = "cbo007SelectMethod_x4"
        Me.cbo007SelectMethod_x4.Size = New System.Drawing.Size(192, 21)
        Me.cbo007SelectMethod_x4.TabIndex = 3
        '
        'Label007_x5
        '
        Me.Label007_x5.BackColor = System.Drawing.SystemColors.Control
        Me.Label007_x5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label007_x5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular,
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label007_x5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label007_x5.Location = New System.Drawing.Point(18, 113)
        Me.Label007_x5.Name = "Label007_x5"
        Me.Label007_x5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label007_x5.Size = New System.Drawing.Size(152, 24)
        Me.Label007_x5.TabIndex = 21
        Me.Label007_x5.Text = "String"
        '
        'cbo007String_x5
        '
        Me.cbo007String_x5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        ' The opened list is 290 wide while the closed box is 220 wide, so longer entries stay
        ' readable when dropped down.
        Me.cbo007String_x5.DropDownWidth = 290
        Me.cbo007String_x5.Location = New System.Drawing.Point(178, 113)
        Me.cbo007String_x5.Name = "cbo007String_x5"
        ' A width of 220 from x 178 ends at 398, flush with the right edge of the pointer buttons,
        ' unlike the 192-wide inputs above it.
        Me.cbo007String_x5.Size = New System.Drawing.Size(220, 21)
        Me.cbo007String_x5.TabIndex = 4
        '
        'chk007CreateChainageatStart_x6
        '
        Me.chk007CreateChainageatStart_x6.BackColor = System.Drawing.SystemColors.Control
        Me.chk007CreateChainageatStart_x6.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk007CreateChainageatStart_x6.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular,
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk007CreateChainageatStart_x6.ForeColor = System.Drawing.SystemColors.ControlText
        ' Both check boxes sit in the input column at x 178, at y 143 and 167, 24 pixels apart,
        ' below the last combo row.
        Me.chk007CreateChainageatStart_x6.Location = New System.Drawing.Point(178, 143)
        Me.chk007CreateChainageatStart_x6.Name = "chk007CreateChainageatStart_x6"
        Me.chk007CreateChainageatStart_x6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk007CreateChainageatStart_x6.Size = New System.Drawing.Size(152, 24)
        Me.chk007CreateChainageatStart_x6.TabIndex = 5
        Me.chk007CreateChainageatStart_x6.Text = "Create Chainage at Start"
        Me.chk007CreateChainageatStart_x6.UseVisualStyleBackColor = False
        '
        'chk007CreateChainageatEnd_x7
        '
        Me.chk007CreateChainageatEnd_x7.BackColor = System.Drawing.SystemColors.Control
        Me.chk007CreateChainageatEnd_x7.Cursor = System.Windows.Forms.Cursors.Default
        Me.chk007CreateChainageatEnd_x7.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular,
                System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chk007CreateChainageatEnd_x7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chk007CreateChainageatEnd_x7.Location = New System.Drawing.Point(178, 167)
        Me.chk007CreateChainageatEnd_x7.Name = "chk007CreateChainageatEnd_x7"
        Me.chk007CreateChainageatEnd_x7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chk007CreateChainageatEnd_x7.Size = New System.Drawing.Size(152, 24)
        Me.chk007CreateChainageatEnd_x7.TabIndex = 6
        Me.chk007CreateChainageatEnd_x7.Text = "Create Chainage at End"
        Me.chk007CreateChainageatEnd_x7.UseVisualStyleBackColor = False
        ' ResumeLayout(False) lifts the suspension without laying out right away; PerformLayout on
        ' the next line then does the single pass.
        Panel1.ResumeLayout(False)
        Panel1.PerformLayout()
        ' Both buttons share the same resource image; Center keeps it unscaled in the middle of
        ' the 22-pixel face.
        Me.cmd007StartChainage_x2.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd007StartChainage_x2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.cmd007EndChainage_x3.BackgroundImage = My.Resources.Resources.pointer
        Me.cmd007EndChainage_x3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center

        ' Handlers are attached only after every property is set, so the setup above raises no
        ' dataEditE; setting values from code after this point does raise it.
        AddHandler Me.cbo007Code_x1.SelectedIndexChanged, AddressOf dataEdit
        AddHandler Me.txtD007StartChainage_x2.TextChanged, AddressOf dataEdit
        ' A click leads to buttonStartclicked, which raises buttonclick with the start text box as
        ' its argument.
        AddHandler Me.cmd007StartChainage_x2.Click, AddressOf buttonStartclicked
        AddHandler Me.txtD007EndChainage_x3.TextChanged, AddressOf dataEdit
        AddHandler Me.cmd007EndChainage_x3.Click, AddressOf buttonEndclicked
        AddHandler Me.cbo007SelectMethod_x4.SelectedIndexChanged, AddressOf dataEdit
        AddHandler Me.cbo007String_x5.SelectedIndexChanged, AddressOf dataEdit
        ' Checking or unchecking either box counts as an edit just like a text or list change, so
        ' toggling one box and back raises dataEditE twice.
        AddHandler Me.chk007CreateChainageatStart_x6.CheckedChanged, AddressOf dataEdit
        AddHandler Me.chk007CreateChainageatEnd_x7.CheckedChanged, AddressOf dataEdit

    End Sub
    ''' <summary>
    ''' Inside New the name Panel1 refers to the constructor parameter, which shadows this field;
    ''' the work in New is done on the panel that was passed in.
    ''' </summary>
    Public WithEvents Panel1 As Panel
    'instantiate  textbox labels etc
    Public WithEvents Label007_x1 As System.Windows.Forms.Label
    Public WithEvents cbo007Code_x1 As System.Windows.Forms.ComboBox
    Public WithEvents Label007_x2 As System.Windows.Forms.Label
    Public WithEvents txtD007StartChainage_x2 As System.Windows.Forms.TextBox
    Public WithEvents cmd007StartChainage_x2 As System.Windows.Forms.Button
    Public WithEvents Label007_x3 As System.Windows.Forms.Label
    Public WithEvents txtD007EndChainage_x3 As System.Windows.Forms.TextBox
    Public WithEvents cmd007EndChainage_x3 As System.Windows.Forms.Button
    Public WithEvents Label007_x4 As System.Windows.Forms.Label
    Public WithEvents cbo007SelectMethod_x4 As System.Windows.Forms.ComboBox
    Public WithEvents Label007_x5 As System.Windows.Forms.Label
    Public WithEvents cbo007String_x5 As System.Windows.Forms.ComboBox
    Public WithEvents chk007CreateChainageatStart_x6 As System.Windows.Forms.CheckBox
    Public WithEvents chk007CreateChainageatEnd_x7 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Set once from classID in New and afterwards only through fid; the class does not read it for
    ''' anything else.
    ''' </summary>
    Private _Fid As String
    ''' <summary>
    ''' Has no Return statement, so it returns the default Double, 0.
    ''' </summary>
    Public Function Editor2Dummy() As Double Implements IEditor2.Editor2Dummy
        'used for controlling changes in the main program
    End Function
#Region "IEditor2 Implementation"

    ''' <summary>
    ''' Gives the interface read and write access to the id kept in _Fid; the getter assigns to the
    ''' property name, which VB treats as the value to return.
    ''' </summary>
    Property fid() As String Implements IEditor2.fid
        Get
            fid = _Fid
        End Get

        Set(ByVal value As String)
            _Fid = value
        End Set

    End Property

#End Region  'IEditor2 Implementation

End Class
